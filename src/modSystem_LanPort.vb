''' <summary>
''' Builds and checks the LAN port objects kept in LanPort, one per index 1 to 3. Each is configured
''' from its own [LANPORTn] INI section and tied to a text box on frmMain. gf_LanPort_Create must
''' run for an index before the other calls, which use the slot directly and turn a missing object
''' into False through their catch. gf_LanPort_NullCheck tells whether a port has settings at all,
''' gf_LanPort_Check reconnects once when the link is down, and gf_LanPort_SetAlive shows either the
''' device reply or the link state as one of two frmMain icons.
''' </summary>
Module modSystem_LanPort

    '=============================================================================================================================================
    Private SectionName As String = "SYSTEM_LANPORT"
    '---------------------------------------------------------------------------------------------------------------------------------------------
    ''' <summary>1 and 2 the host computers, 3 the LAN IO board (standing in for both serial boards).</summary>
    Public LanPort(3) As clsLanPort

    '=============================================================================================================================================
    Public Function gf_LanPort_Create(ByVal anPort As Integer) As Boolean
        ' The section name carries the index, e.g. port 2 reads [LANPORT2].
        Dim lsSection As String = "LANPORT" & anPort

        Try
            LanPort(anPort) = New clsLanPort()
            With LanPort(anPort)
                .PortIndex = anPort
                ' Missing keys give empty strings, which gf_LanPort_NullCheck reports as not set
                ' up.
                .PortIP = gf_Ini_Read(lsSection, "IP", "")
                .PortNo = gf_Ini_Read(lsSection, "PORT", "")
                ' Index 0 gets no text box. An index above 3 already throws at the array, and the
                ' catch logs it.
                Select Case anPort
                    Case 1
                        .TxtBox = frmMain.txtLanport1
                    Case 2
                        .TxtBox = frmMain.txtLanport2
                    Case 3
                        .TxtBox = frmMain.txtLanport3
                End Select
            End With
            gf_LanPort_Create = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "LAN포트 " & anPort & "번 생성에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_LanPort_Create = False
        End Try
    End Function

    Public Function gf_LanPort_Dispose(ByVal anPort As Integer) As Boolean
        Try
            ' If PortClose throws, the slot keeps its object and False is returned.
            LanPort(anPort).PortClose()
            LanPort(anPort) = Nothing
            gf_LanPort_Dispose = True
        Catch ex As Exception
            gf_LanPort_Dispose = False
        End Try
    End Function

    '=============================================================================================================================================
    ' 포트 설정 여부 (IP, 포트가 비어 있지 않고 "NONE" 이 아님)
    '=============================================================================================================================================
    Public Function gf_LanPort_NullCheck(ByVal anPort As Integer) As Boolean
        Try
            With LanPort(anPort)
                ' Or evaluates every test, so a Nothing IP or port throws and the catch returns
                ' False. IP "NONE" gives False whatever the port holds.
                gf_LanPort_NullCheck = Not (.PortIP.Length < 1 Or .PortNo.Length < 1 Or .PortIP = "NONE" Or .PortNo = "NONE")
            End With
        Catch ex As Exception
            gf_LanPort_NullCheck = False
        End Try
    End Function

    '=============================================================================================================================================
    ' 연결 상태 (끊겼으면 한 번 다시 연결)
    '=============================================================================================================================================
    Public Function gf_LanPort_Check(ByVal anPort As Integer) As Boolean
        Try
            ' A live link returns True without touching it. Otherwise exactly one PortOpen attempt
            ' is made and its result is the answer.
            If LanPort(anPort).PortStatus() Then
                gf_LanPort_Check = True
            Else
                gf_LanPort_Check = LanPort(anPort).PortOpen()
            End If
        Catch ex As Exception
            gf_LanPort_Check = False
        End Try
    End Function

    '=============================================================================================================================================
    ' 상태 표시: abAlive True 는 장치의 응답, False 는 연결 상태
    '=============================================================================================================================================
    Public Function gf_LanPort_SetAlive(ByVal anPort As Integer, ByVal aoPic As PictureBox, ByVal abAlive As Boolean) As Boolean
        Try
            If abAlive Then
                ' True asks the device itself to answer; False checks only the link, which may
                ' reconnect once through gf_LanPort_Check.
                gf_LanPort_SetAlive = LanPort(anPort).PortAlive()
            Else
                gf_LanPort_SetAlive = gf_LanPort_Check(anPort)
            End If
            ' picIco4 marks a good state and picIco5 a bad one. If the check throws, the picture
            ' is left as it was.
            aoPic.Image = IIf(gf_LanPort_SetAlive, frmMain.picIco4.Image, frmMain.picIco5.Image)
        Catch ex As Exception
            gf_LanPort_SetAlive = False
        End Try
    End Function

End Module
