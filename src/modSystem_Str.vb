''' <summary>
''' String helpers for "code:name" items, comma lists, fixed-width sign text and hex frame text.
''' </summary>
Module modSystem_Str

    '=============================================================================================================================================
    ' "1:빨강" -> "1"
    '=============================================================================================================================================
    Public Function gf_Str_StrToCode(ByVal asStr As String) As String
        ' Takes the text before the first colon, so "1:a:b" gives "1". Without a colon the whole
        ' text is returned, and & "" turns Nothing into "".
        If InStr(asStr, ":") > 0 Then
            gf_Str_StrToCode = Left(asStr, InStr(asStr, ":") - 1)
        Else
            gf_Str_StrToCode = asStr & ""
        End If
    End Function

    '=============================================================================================================================================
    ' "1:빨강" -> "빨강"
    '=============================================================================================================================================
    Public Function gf_Str_StrToDesc(ByVal asStr As String) As String
        If InStr(asStr, ":") > 0 Then
            ' Takes everything after the first colon, so "1:a:b" gives "a:b" and "1:" gives "".
            gf_Str_StrToDesc = Mid(asStr, InStr(asStr, ":") + 1)
        Else
            gf_Str_StrToDesc = String.Empty
        End If
    End Function

    '=============================================================================================================================================
    ' asItem 이 쉼표 목록 asList 의 한 항목인지 ("1,3", "월,화,수")
    '=============================================================================================================================================
    Public Function gf_Str_StrToFind(ByVal asList As String, ByVal asItem As String) As Boolean
        gf_Str_StrToFind = False
        ' Items are trimmed but asItem is not, so "1, 3" finds "3" but not " 3". The loop runs to
        ' the end even after a match. An empty or Nothing list splits to one "" item and so
        ' matches only "".
        For Each lsItem As String In Split(asList & "", ",")
            If Trim(lsItem) = asItem Then
                gf_Str_StrToFind = True
            End If
        Next
    End Function

    '=============================================================================================================================================
    ' anLen 칸에 맞춤 (U+007F 보다 큰 문자는 2칸). "L" 오른쪽 채움, "R" 왼쪽 채움, 긴 글은 자름
    '=============================================================================================================================================
    Public Function gf_Str_StrToLen(ByVal asAlign As String, ByVal asText As String, ByVal anLen As Integer) As String
        Dim lsText As String = String.Empty
        Dim lnLen As Integer = 0
        Dim lnChar As Integer

        For Each lcChar As Char In asText & ""
            ' Each character costs its width, and copying stops at the first one that would
            ' overflow. Example: "A빨강" into 4 columns keeps "A빨" (1+2 = 3), because 강 would make
            ' 5, then pads one space.
            lnChar = IIf(AscW(lcChar) > &H7F, 2, 1)
            If lnLen + lnChar > anLen Then Exit For
            lsText &= lcChar
            lnLen += lnChar
        Next

        ' Any align other than "R" pads on the right. An anLen of 0 gives "", and a negative one
        ' makes Space throw.
        If asAlign = "R" Then
            gf_Str_StrToLen = Space(anLen - lnLen) & lsText
        Else
            gf_Str_StrToLen = lsText & Space(anLen - lnLen)
        End If
    End Function

    '=============================================================================================================================================
    ' "02 53 03 " -> {&H02, &H53, &H03}
    '=============================================================================================================================================
    Public Function gf_Str_HexToByte(ByVal asHex As String) As Byte()
        Dim loList As New List(Of Byte)
        ' Splits on single spaces and skips empty pieces, so repeated or trailing spaces are
        ' harmless. A piece that isn't hex, or is above FF such as "100", makes Convert.ToByte
        ' throw to the caller.
        For Each lsHex As String In Split(Trim(asHex & ""), " ")
            If lsHex.Length > 0 Then loList.Add(Convert.ToByte(lsHex, 16))
        Next
        gf_Str_HexToByte = loList.ToArray()
    End Function

End Module
