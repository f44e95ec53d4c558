''' <summary>
''' LED sign texts from [DISPLAY]: the idle pair (K), and the pairs by class (R unregistered, F
''' unread, M registered, L rejected). Colours are "code:name".
''' </summary>
Module modSystem_Display

    '=============================================================================================================================================
    Private SectionName As String = "SYSTEM_DISPLAY"
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public gnLEDShowTime As Integer = 0
    Public gnLEDBright As Integer = 0

    Public gsLEDK1Str As String = String.Empty
    Public gsLEDK1Rgb As String = String.Empty
    Public gsLEDK2Str As String = String.Empty
    Public gsLEDK2Rgb As String = String.Empty

    Public gsLEDR1Str As String = String.Empty
    Public gsLEDR1Rgb As String = String.Empty
    Public gsLEDR2Str As String = String.Empty
    Public gsLEDR2Rgb As String = String.Empty
    Public gsLEDF1Str As String = String.Empty
    Public gsLEDF1Rgb As String = String.Empty
    Public gsLEDF2Str As String = String.Empty
    Public gsLEDF2Rgb As String = String.Empty
    Public gsLEDM1Str As String = String.Empty
    Public gsLEDM1Rgb As String = String.Empty
    Public gsLEDM2Str As String = String.Empty
    Public gsLEDM2Rgb As String = String.Empty
    Public gsLEDL1Str As String = String.Empty
    Public gsLEDL1Rgb As String = String.Empty
    Public gsLEDL2Str As String = String.Empty
    Public gsLEDL2Rgb As String = String.Empty

    '=============================================================================================================================================
    Public Function gf_Display_Create() As Boolean
        Try
            ' Show time and brightness default to 5, and Val turns non-numeric text into 0. This
            ' module only stores them.
            gnLEDShowTime = CInt(Val(gf_Ini_Read("DISPLAY", "SHOWTIME", "5")))
            gnLEDBright = CInt(Val(gf_Ini_Read("DISPLAY", "BRIGHT", "5")))

            ' Each text has its own colour key. Colours are kept as the full "code:name", and only
            ' the code part is sent to the sign. Missing keys are blank.
            gsLEDK1Str = gf_Ini_Read("DISPLAY", "K1STR", "") : gsLEDK1Rgb = gf_Ini_Read("DISPLAY", "K1RGB", "")
            gsLEDK2Str = gf_Ini_Read("DISPLAY", "K2STR", "") : gsLEDK2Rgb = gf_Ini_Read("DISPLAY", "K2RGB", "")
            gsLEDR1Str = gf_Ini_Read("DISPLAY", "R1STR", "") : gsLEDR1Rgb = gf_Ini_Read("DISPLAY", "R1RGB", "")
            gsLEDR2Str = gf_Ini_Read("DISPLAY", "R2STR", "") : gsLEDR2Rgb = gf_Ini_Read("DISPLAY", "R2RGB", "")
            gsLEDF1Str = gf_Ini_Read("DISPLAY", "F1STR", "") : gsLEDF1Rgb = gf_Ini_Read("DISPLAY", "F1RGB", "")
            gsLEDF2Str = gf_Ini_Read("DISPLAY", "F2STR", "") : gsLEDF2Rgb = gf_Ini_Read("DISPLAY", "F2RGB", "")
            gsLEDM1Str = gf_Ini_Read("DISPLAY", "M1STR", "") : gsLEDM1Rgb = gf_Ini_Read("DISPLAY", "M1RGB", "")
            gsLEDM2Str = gf_Ini_Read("DISPLAY", "M2STR", "") : gsLEDM2Rgb = gf_Ini_Read("DISPLAY", "M2RGB", "")
            gsLEDL1Str = gf_Ini_Read("DISPLAY", "L1STR", "") : gsLEDL1Rgb = gf_Ini_Read("DISPLAY", "L1RGB", "")
            gsLEDL2Str = gf_Ini_Read("DISPLAY", "L2STR", "") : gsLEDL2Rgb = gf_Ini_Read("DISPLAY", "L2RGB", "")

            gf_Display_Create = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "전광판 설정 불러오기에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_Display_Create = False
        End Try
    End Function

    Public Function gf_Display_Dispose() As Boolean
        gf_Display_Dispose = True
    End Function

    '=============================================================================================================================================
    ' 대기 문구
    '=============================================================================================================================================
    Public Function gf_Display_Keep() As Boolean
        ' Sends the idle text pair to the sign with the same first two arguments as
        ' gf_Display_Show. The colour codes are cut from the stored "code:name" by
        ' gf_Str_StrToCode.
        gf_Display_Keep = gf_EPLSLED_TX_Show(2, 1, gf_Str_StrToCode(gsLEDK1Rgb), gsLEDK1Str, gf_Str_StrToCode(gsLEDK2Rgb), gsLEDK2Str)
    End Function

    '=============================================================================================================================================
    ' 차단기 문구 ("UP" 열림, "DW" 닫힘)
    '=============================================================================================================================================
    Public Function gf_Display_Show(ByVal asMode As String) As Boolean
        ' The match is exact and case-sensitive, so "up" sends nothing and returns False. Both
        ' barrier messages share the first line and colour "3"; open uses colour "2" on the second
        ' line and closed uses colour "1".
        Select Case asMode
            Case "UP"
                gf_Display_Show = gf_EPLSLED_TX_Show(2, 1, "3", "차단기", "2", "열림")
            Case "DW"
                gf_Display_Show = gf_EPLSLED_TX_Show(2, 1, "3", "차단기", "1", "닫힘")
            Case Else
                gf_Display_Show = False
        End Select
    End Function

End Module
