Imports System.Text

''' <summary>
''' IO board protocol (barrier and loop), frames 02 ... 03 on COM1. Each frame also goes to the LAN
''' IO board on LAN port 3 when that port is set.
''' </summary>
Module modEPLSIOB

    '=============================================================================================================================================
    Private SectionName As String = "EPLS_IOB"
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public Const STX As Byte = &H2
    ''' <summary>
    ''' STX and ETX are shared with modEPLSLED, which puts a DLE before each of them.
    ''' </summary>
    Public Const ETX As Byte = &H3

    '=============================================================================================================================================
    ' 프레임 송신 (COM, 설정된 경우 LAN 3 에도: 끊겼으면 한 번 다시 연결)
    '=============================================================================================================================================
    Public Function gf_EPLSIOB_Send(ByVal anDevice As Integer, ByVal abBuf() As Byte) As Boolean
        ' This stays False unless one of the two paths succeeds.
        Dim lbSend As Boolean = False

        Try
            ' anDevice picks the COM port. A missing port or a send that throws is logged, and the
            ' LAN path is still tried.
            lbSend = ComPort(anDevice).DataSend(abBuf)
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "장치 " & anDevice & "번 송신에 실패하였습니다.(원인: " & ex.Message & ")")
        End Try

        If gf_LanPort_NullCheck(3) AndAlso gf_LanPort_Check(3) Then
            ' Either path is enough. A failed COM send followed by a good LAN send still returns
            ' True, and a LAN failure never turns a good COM result into False.
            If LanPort(3).DataSend(abBuf) Then lbSend = True
        End If

        gf_EPLSIOB_Send = lbSend
    End Function

    ''' <summary>02 + the command (code page 949) + 03.</summary>
    Public Function gf_EPLSIOB_Frame(ByVal asCommand As String) As Byte()
        Dim loList As New List(Of Byte)
        loList.Add(STX)
        ' Example: U1 becomes 02 55 31 03, because ASCII commands map to the same bytes in code
        ' page 949.
        loList.AddRange(Encoding.GetEncoding(949).GetBytes(asCommand))
        loList.Add(ETX)
        gf_EPLSIOB_Frame = loList.ToArray()
    End Function

    '=============================================================================================================================================
    ' 송신
    '=============================================================================================================================================
    Public Function gf_EPLSIOB_TX_Status(ByVal anDevice As Integer) As Boolean
        ' A LAN IO board must answer this request afresh before the next status poll shows it.
        If gf_LanPort_NullCheck(3) Then LanPort(3).Alive = False
        gf_EPLSIOB_TX_Status = gf_EPLSIOB_Send(anDevice, gf_EPLSIOB_Frame("S"))
    End Function

    Public Function gf_EPLSIOB_TX_GateUp(ByVal anDevice As Integer, ByVal anRelay As Integer) As Boolean
        ' The relay number is appended as text with no separator, so relay 2 gives U2 and relay 12
        ' gives U12.
        gf_EPLSIOB_TX_GateUp = gf_EPLSIOB_Send(anDevice, gf_EPLSIOB_Frame("U" & anRelay))
    End Function

    Public Function gf_EPLSIOB_TX_GateDown(ByVal anDevice As Integer, ByVal anRelay As Integer) As Boolean
        gf_EPLSIOB_TX_GateDown = gf_EPLSIOB_Send(anDevice, gf_EPLSIOB_Frame("D" & anRelay))
    End Function

    Public Function gf_EPLSIOB_TX_Loop(ByVal anDevice As Integer, ByVal anLoop As Integer, ByVal anValue As Integer) As Boolean
        ' Loop and value are run together: loop 1 with value 0 gives L10, framed as 02 4C 31 30
        ' 03.
        gf_EPLSIOB_TX_Loop = gf_EPLSIOB_Send(anDevice, gf_EPLSIOB_Frame("L" & anLoop & anValue))
    End Function

    '=============================================================================================================================================
    ' 응답 명령 이름 ("02 53 03 " -> "상태")
    '=============================================================================================================================================
    Public Function gf_EPLSIOB_Answer(ByVal asHex As String) As String
        ' Only the byte after the first STX is read; the rest of the reply is ignored.
        Dim lbBuf() As Byte = gf_Str_HexToByte(asHex)
        Dim lnStart As Integer = Array.IndexOf(lbBuf, STX)

        gf_EPLSIOB_Answer = "알 수 없는"
        ' The unknown name is returned when no STX is found or when STX is the last byte, as in a
        ' reply of just 02.
        If lnStart < 0 Or lnStart + 1 >= lbBuf.Length Then Exit Function

        ' A letter not listed here also leaves the unknown name.
        Select Case Chr(lbBuf(lnStart + 1))
            Case "S"
                gf_EPLSIOB_Answer = "상태"
            Case "U"
                gf_EPLSIOB_Answer = "차단기 열림"
            Case "D"
                gf_EPLSIOB_Answer = "차단기 닫힘"
            Case "L"
                gf_EPLSIOB_Answer = "루프"
            Case "P"
                gf_EPLSIOB_Answer = "전원"
            Case "B"
                gf_EPLSIOB_Answer = "밝기"
            Case "T"
                gf_EPLSIOB_Answer = "표시"
        End Select
    End Function

    '=============================================================================================================================================
    ' 수신 (응답이 오면 살아 있음)
    '=============================================================================================================================================
    Public Function gf_EPLSIOB_RX(ByVal anDevice As Integer, ByVal asHex As String) As Boolean
        ' Any reply, whatever its content, marks the COM device alive. The reply is logged, not
        ' parsed, and the result is always True.
        ComPort(anDevice).Alive = True
        Call gf_Log_Keep(SectionName, "IO보드 " & anDevice & "번 " & gf_EPLSIOB_Answer(asHex) & " 응답 : " & asHex)
        gf_EPLSIOB_RX = True
    End Function

End Module
