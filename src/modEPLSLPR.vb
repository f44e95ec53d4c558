''' <summary>
''' Host protocol on LAN ports 1 and 2: 02 'D' plate|gate|datetime|file 03 out, 02 'A' 03 back.
''' </summary>
Module modEPLSLPR

    '=============================================================================================================================================
    Private SectionName As String = "EPLS_LPR"

    ''' <summary>
    ''' Prefixes "D" to the plate, gate, date-time and file name joined by "|", lets
    ''' gf_EPLSIOB_Frame wrap it, and returns whatever DataSend reports for that LAN port.
    ''' </summary>
    Public Function gf_EPLSLPR_TX_Data(ByVal anPort As Integer, ByVal asPlateID As String, ByVal asGate As String, ByVal asDateTime As String, ByVal asFileName As String) As Boolean
        Try
            gf_EPLSLPR_TX_Data = LanPort(anPort).DataSend(gf_EPLSIOB_Frame("D" & asPlateID & "|" & asGate & "|" & asDateTime & "|" & asFileName))
        Catch ex As Exception
            ' Any exception, such as an unset LanPort entry, is logged and turned into False
            ' instead of reaching the caller.
            Call gf_Log_Keep(SectionName, "호스트 " & anPort & "번 송신에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_EPLSLPR_TX_Data = False
        End Try
    End Function

    Public Function gf_EPLSLPR_RX(ByVal anPort As Integer, ByVal asHex As String) As Boolean
        Dim lbBuf() As Byte = gf_Str_HexToByte(asHex)

        ' Only the exact three-byte reply STX, "A", ETX counts as an answer. Anything else,
        ' including two replies that arrive in one read, is logged as unknown and leaves Alive
        ' unchanged.
        If lbBuf.Length = 3 AndAlso lbBuf(0) = STX AndAlso lbBuf(1) = AscW("A"c) AndAlso lbBuf(2) = ETX Then
            LanPort(anPort).Alive = True
            Call gf_Log_Keep(SectionName, "호스트 " & anPort & "번 응답 : " & asHex)
            gf_EPLSLPR_RX = True
        Else
            Call gf_Log_Keep(SectionName, "호스트 " & anPort & "번 알 수 없는 응답 : " & asHex)
            gf_EPLSLPR_RX = False
        End If
    End Function

End Module
