Imports System.Globalization

Module modSystem_Date

    '=============================================================================================================================================
    ' 오늘이 asStart ~ asEnd ("yyyy-MM-dd", 양끝 포함) 안인지. 날짜가 아니면 False
    '=============================================================================================================================================
    Public Function gf_Date_NowDateCheck(ByVal asStart As String, ByVal asEnd As String) As Boolean
        Dim ldStart As Date
        Dim ldEnd As Date

        gf_Date_NowDateCheck = False

        ' Only the exact "yyyy-MM-dd" form parses; a date without leading zeros is rejected.
        ' Appending "" turns Nothing into an empty string, so the result is False rather than an
        ' exception.
        If Not Date.TryParseExact(Trim(asStart & ""), "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, ldStart) Then Exit Function
        If Not Date.TryParseExact(Trim(asEnd & ""), "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, ldEnd) Then Exit Function

        ' Today carries no time, so both ends are inclusive and a one-day range works. A start
        ' after the end always gives False.
        gf_Date_NowDateCheck = (Today >= ldStart And Today <= ldEnd)
    End Function

    '=============================================================================================================================================
    ' 오늘 요일 (일 월 화 수 목 금 토)
    '=============================================================================================================================================
    Public Function gf_Date_NowWeekName() As String
        ' DayOfWeek runs from Sunday = 0 to Saturday = 6, which matches the list starting from
        ' Sunday.
        gf_Date_NowWeekName = Split("일,월,화,수,목,금,토", ",")(Now.DayOfWeek)
    End Function

End Module
