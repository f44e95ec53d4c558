''' <summary>
''' LAN IO board on LAN port 3. It takes every IO board and LED sign frame and answers each with
''' its command letter in 02 ... 03.
''' </summary>
Module modEPLSLIO

    '=============================================================================================================================================
    Private SectionName As String = "EPLS_LIO"

    Public Function gf_EPLSLIO_RX(ByVal anPort As Integer, ByVal asHex As String) As Boolean
        LanPort(anPort).Alive = True
        Call gf_Log_Keep(SectionName, "LAN IO보드 " & anPort & "번 " & gf_EPLSIOB_Answer(asHex) & " 응답 : " & asHex)
        gf_EPLSLIO_RX = True
    End Function

End Module
