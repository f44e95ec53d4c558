Imports System.Text

''' <summary>
''' LED sign protocol, frames 10 02 ... 10 03 on COM2 (and LAN port 3 when set). Text is code page
''' 949.
''' </summary>
Module modEPLSLED

    '=============================================================================================================================================
    Private SectionName As String = "EPLS_LED"
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public Const DLE As Byte = &H10

    ''' <summary>
    ''' This uses the same layout as the IO frame, with a DLE before STX and before ETX: P1 becomes
    ''' 10 02 50 31 10 03.
    ''' </summary>
    Private Function lf_EPLSLED_Frame(ByVal asCommand As String) As Byte()
        Dim loList As New List(Of Byte)
        loList.Add(DLE) : loList.Add(STX)
        loList.AddRange(Encoding.GetEncoding(949).GetBytes(asCommand))
        loList.Add(DLE) : loList.Add(ETX)
        lf_EPLSLED_Frame = loList.ToArray()
    End Function

    '=============================================================================================================================================
    ' 송신
    '=============================================================================================================================================
    Public Function gf_EPLSLED_TX_Status(ByVal anDevice As Integer) As Boolean
        ' Every LED command goes through gf_EPLSIOB_Send, so its result is True when either the
        ' COM send or the LAN send succeeds.
        gf_EPLSLED_TX_Status = gf_EPLSIOB_Send(anDevice, lf_EPLSLED_Frame("S"))
    End Function

    Public Function gf_EPLSLED_TX_PowerOn(ByVal anDevice As Integer) As Boolean
        gf_EPLSLED_TX_PowerOn = gf_EPLSIOB_Send(anDevice, lf_EPLSLED_Frame("P1"))
    End Function

    Public Function gf_EPLSLED_TX_PowerOff(ByVal anDevice As Integer) As Boolean
        gf_EPLSLED_TX_PowerOff = gf_EPLSIOB_Send(anDevice, lf_EPLSLED_Frame("P0"))
    End Function

    Public Function gf_EPLSLED_TX_Setting(ByVal anDevice As Integer) As Boolean
        ' The global brightness is sent as text after B; for example, 5 gives B5.
        gf_EPLSLED_TX_Setting = gf_EPLSIOB_Send(anDevice, lf_EPLSLED_Frame("B" & gnLEDBright))
    End Function

    Public Function gf_EPLSLED_TX_Show(ByVal anDevice As Integer, ByVal anMode As Integer, ByVal asRgb1 As String, ByVal asStr1 As String, ByVal asRgb2 As String, ByVal asStr2 As String) As Boolean
        ' Five fields are joined by |: mode 1 with colours R and G and texts A and B gives
        ' T1|R|A|G|B. The whole command is then encoded in code page 949.
        gf_EPLSLED_TX_Show = gf_EPLSIOB_Send(anDevice, lf_EPLSLED_Frame("T" & anMode & "|" & asRgb1 & "|" & asStr1 & "|" & asRgb2 & "|" & asStr2))
    End Function

    '=============================================================================================================================================
    ' 수신
    '=============================================================================================================================================
    Public Function gf_EPLSLED_RX(ByVal anDevice As Integer, ByVal asHex As String) As Boolean
        ' As with the IO board, any reply marks the device alive and is only logged.
        ComPort(anDevice).Alive = True
        Call gf_Log_Keep(SectionName, "전광판 " & anDevice & "번 응답 : " & asHex)
        gf_EPLSLED_RX = True
    End Function

End Module
