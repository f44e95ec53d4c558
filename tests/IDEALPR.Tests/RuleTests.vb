Imports System.Globalization

''' <summary>The string, date and settings rules the passage rests on.</summary>
Public Class RuleTests

    <Fact>
    Public Sub StrToFind_MatchesWholeItemsOnly()
        ' Items are split on commas and trimmed, so a space before 화 still matches. The whole item
        ' must match, so 3 is not found in 13, and an empty list finds nothing.
        Assert.True(gf_Str_StrToFind("1,3", "3"))
        Assert.True(gf_Str_StrToFind("월, 화,수", "화"))
        Assert.False(gf_Str_StrToFind("1,13", "3"))
        Assert.False(gf_Str_StrToFind("", "1"))
    End Sub

    <Fact>
    Public Sub StrToLen_CountsHangulTwice_PadsAndCuts()
        ' Hangul counts as two columns. 12가3456 is 8 wide, so R pads 4 spaces on the left to reach
        ' 12, and 미인식 is 6 wide, so L pads 6 on the right. 가나다 is 6 wide; cutting to 5 cannot keep
        ' half of 다, so 가나 gets one padding space.
        Assert.Equal("    12가3456", gf_Str_StrToLen("R", "12가3456", 12))
        Assert.Equal("미인식      ", gf_Str_StrToLen("L", "미인식", 12))
        Assert.Equal("가나 ", gf_Str_StrToLen("L", "가나다", 5))
    End Sub

    <Fact>
    Public Sub NowDateCheck_IncludesBothEnds_RejectsBadDates()
        Dim lsToday As String = Date.Today.ToString("yyyy-MM-dd")
        ' Both ends count as inside; a start after today, an end before today or an invalid month
        ' each give False.
        Assert.True(gf_Date_NowDateCheck(lsToday, lsToday))
        Assert.False(gf_Date_NowDateCheck(Date.Today.AddDays(1).ToString("yyyy-MM-dd"), "2099-12-31"))
        Assert.False(gf_Date_NowDateCheck("2000-01-01", Date.Today.AddDays(-1).ToString("yyyy-MM-dd")))
        Assert.False(gf_Date_NowDateCheck("2000-13-01", "2099-12-31"))
    End Sub

    <Fact>
    Public Sub NowWeekName_IsTodaysKoreanDay()
        ' DayOfWeek numbers Sunday as 0, so the string starts with 일.
        Assert.Equal("일월화수목금토".Substring(Date.Today.DayOfWeek, 1), gf_Date_NowWeekName())
    End Sub

    <Fact>
    Public Sub Ini_WritesIntoItsSection_KeepsOtherLines_ReadsDefaultWhenMissing()
        ' The settings file is saved whole and written back in Finally, so keys added here do not
        ' leak into other tests.
        Dim lsBefore As String = File.ReadAllText(modSystem_App.gf_Ini_Path())
        Try
            Assert.True(modSystem_App.gf_Ini_Write("APP", "TESTKEY", "값 1"))
            Assert.True(modSystem_App.gf_Ini_Write("TESTSECTION", "NAME", "둘"))
            ' Section and key match regardless of case, so this overwrites the line written two
            ' steps earlier instead of adding a second one.
            Assert.True(modSystem_App.gf_Ini_Write("app", "testkey", "값 2"))

            Assert.Equal("값 2", modSystem_App.gf_Ini_Read("APP", "TESTKEY", ""))
            Assert.Equal("둘", modSystem_App.gf_Ini_Read("TESTSECTION", "NAME", ""))
            Assert.Equal("없음", modSystem_App.gf_Ini_Read("TESTSECTION", "MISSING", "없음"))
            Assert.Equal("없음", modSystem_App.gf_Ini_Read("GATE", "TESTKEY", "없음"))

            Dim lsLines() As String = File.ReadAllLines(modSystem_App.gf_Ini_Path())
            Assert.Equal(1, lsLines.Count(Function(l) l.StartsWith("testkey=") Or l.StartsWith("TESTKEY=")))
            ' New keys are not placed at the head of a section: the line right after [APP] is
            ' still TERMINAL=LPR01.
            Assert.Equal("TERMINAL=LPR01", lsLines(Array.IndexOf(lsLines, "[APP]") + 1))
        Finally
            File.WriteAllText(modSystem_App.gf_Ini_Path(), lsBefore)
        End Try
    End Sub

End Class
