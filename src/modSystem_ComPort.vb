''' <summary>
''' Builds, closes and polls the two serial ports in ComPort, slot 1 and slot 2, with index 0
''' unused. Each port's settings are read from its own INI section, COMPORT1 or COMPORT2, as raw
''' strings with empty defaults. Each port is tied to its own status text box on the main form. The
''' health check is a handshake: gf_ComPort_SetAlive reads PortAlive and then clears Alive, so the
''' next check shows healthy only if Alive is set again in between.
''' </summary>
Module modSystem_ComPort

    '=============================================================================================================================================
    Private SectionName As String = "SYSTEM_COMPORT"
    '---------------------------------------------------------------------------------------------------------------------------------------------
    ''' <summary>1 the IO board (barrier, loop), 2 the LED sign.</summary>
    Public ComPort(2) As clsComPort

    '=============================================================================================================================================
    Public Function gf_ComPort_Create(ByVal anPort As Integer) As Boolean
        Dim lsSection As String = "COMPORT" & anPort

        Try
            ' Any index other than 1 gets the second text box. An index outside 0 to 2 throws and
            ' returns False.
            ComPort(anPort) = New clsComPort()
            With ComPort(anPort)
                .PortIndex = anPort
                .PortName = gf_Ini_Read(lsSection, "NAME", "")
                .BaudRate = gf_Ini_Read(lsSection, "BAUD", "")
                .DataBits = gf_Ini_Read(lsSection, "DATABITS", "")
                .StopBits = gf_Ini_Read(lsSection, "STOPBITS", "")
                .Parity = gf_Ini_Read(lsSection, "PARITY", "")
                .TxtBox = IIf(anPort = 1, frmMain.txtComport1, frmMain.txtComport2)
            End With
            gf_ComPort_Create = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "COM포트 " & anPort & "번 생성에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_ComPort_Create = False
        End Try
    End Function

    Public Function gf_ComPort_Dispose(ByVal anPort As Integer) As Boolean
        Try
            ComPort(anPort).PortClose()
            ' If PortClose throws, the slot keeps its object and the result is False.
            ComPort(anPort) = Nothing
            gf_ComPort_Dispose = True
        Catch ex As Exception
            gf_ComPort_Dispose = False
        End Try
    End Function

    '=============================================================================================================================================
    ' 응답 상태 표시 (다음 점검은 새 응답이 있어야 정상)
    '=============================================================================================================================================
    Public Function gf_ComPort_SetAlive(ByVal anPort As Integer, ByVal aoPic As PictureBox) As Boolean
        Try
            gf_ComPort_SetAlive = ComPort(anPort).PortAlive()
            ' picIco4 is shown when the port is alive and picIco5 when it isn't.
            aoPic.Image = IIf(gf_ComPort_SetAlive, frmMain.picIco4.Image, frmMain.picIco5.Image)
            ' If anything above threw, Alive is not cleared and the picture stays as it was.
            ComPort(anPort).Alive = False
        Catch ex As Exception
            gf_ComPort_SetAlive = False
        End Try
    End Function

End Module
