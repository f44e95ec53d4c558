Imports System.IO

''' <summary>
''' The station camera, its brightness measure and the gain steps ([CAMERA] in the INI).
''' </summary>
Module modSystem_Camera

    '=============================================================================================================================================
    Private SectionName As String = "SYSTEM_CAMERA"
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public CameraPort As clsCameraPort

    '=============================================================================================================================================
    Public Function gf_Camera_Create() As Boolean
        Try
            ' This only builds the object; nothing opens the camera here. The device name is
            ' joined to gsAppPath, so gf_App_Create must run first. Val turns non-numeric text
            ' into 0, and the gain mode defaults to 3.
            CameraPort = New clsCameraPort()
            With CameraPort
                .DeviceName = Path.Combine(gsAppPath, gf_Ini_Read("CAMERA", "DEVICE", "Camera"))
                .GainMode = CInt(Val(gf_Ini_Read("CAMERA", "GAINMODE", "3")))
                .TxtBox = frmMain.txtCamera
            End With
            gf_Camera_Create = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "카메라 생성에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_Camera_Create = False
        End Try
    End Function

    Public Function gf_Camera_Dispose() As Boolean
        Try
            ' The trigger is stopped before the camera is closed. If CameraPort is still Nothing,
            ' the exception makes this return False.
            CameraPort.CameraTriggerStop()
            CameraPort.CameraClose()
            gf_Camera_Dispose = True
        Catch ex As Exception
            gf_Camera_Dispose = False
        End Try
    End Function

    '=============================================================================================================================================
    ' 영상 밝기 (0-255 평균) 와 날씨
    '=============================================================================================================================================
    Public Function gf_Camera_LumaAuto() As Boolean
        Dim lnSum As Double = 0
        Dim lnCount As Long = 0
        Dim loColor As Color

        Try
            ' The file is read into memory first, so the image file is not held open while the
            ' Bitmap is in use.
            Using loStream As New MemoryStream(File.ReadAllBytes(CameraPort.FilePath))
                Using loImage As New Bitmap(loStream)
                    ' Every fourth pixel in each direction is sampled, 1/16 of the image; a
                    ' 1920x1080 frame gives 480 x 270 = 129,600 samples.
                    For lnY As Integer = 0 To loImage.Height - 1 Step 4
                        For lnX As Integer = 0 To loImage.Width - 1 Step 4
                            loColor = loImage.GetPixel(lnX, lnY)
                            ' The weighted sum gives a brightness from 0 to 255. White gives 255;
                            ' pure red (255,0,0) gives about 76.
                            lnSum += 0.299 * loColor.R + 0.587 * loColor.G + 0.114 * loColor.B
                            lnCount += 1
                        Next
                    Next
                End Using
            End Using

            ' Math.Max avoids dividing by zero on an empty image. CInt rounds to the nearest whole
            ' number.
            CameraPort.Luma = CInt(lnSum / Math.Max(lnCount, 1))

            ' 100 and up gives the first label, 50 to 99 the second, and below 50 the third; a
            ' luma of 75 gives the second. On any exception Luma and WeatherDesc keep their
            ' previous values.
            Select Case CameraPort.Luma
                Case Is >= 100
                    CameraPort.WeatherDesc = "맑음"
                Case Is >= 50
                    CameraPort.WeatherDesc = "흐림"
                Case Else
                    CameraPort.WeatherDesc = "야간"
            End Select

            gf_Camera_LumaAuto = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "영상 밝기 측정에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_Camera_LumaAuto = False
        End Try
    End Function

    '=============================================================================================================================================
    ' 자동 밝기: LUMA_MIN 아래면 STEP 올림, LUMA_MAX 위면 STEP 내림 (GAIN_MIN ~ GAIN_MAX). 바뀌면 True
    '=============================================================================================================================================
    Public Function gf_Camera_AutoRaw() As Boolean
        ' The limits are reread from the INI on every call, so edits take effect at once.
        ' Defaults: step 10, gain 0 to 300, luma 80 to 160.
        Dim lnStep As Integer = CInt(Val(gf_Ini_Read("CAMERA", "STEP", "10")))
        Dim lnGainMin As Integer = CInt(Val(gf_Ini_Read("CAMERA", "GAIN_MIN", "0")))
        Dim lnGainMax As Integer = CInt(Val(gf_Ini_Read("CAMERA", "GAIN_MAX", "300")))
        Dim lnLumaMin As Integer = CInt(Val(gf_Ini_Read("CAMERA", "LUMA_MIN", "80")))
        Dim lnLumaMax As Integer = CInt(Val(gf_Ini_Read("CAMERA", "LUMA_MAX", "160")))
        Dim lnGain As Integer = CameraPort.GainRaw

        ' With luma 60 and gain 295 the gain becomes Min(305, 300) = 300. With luma 200 and gain 5
        ' it becomes Max(-5, 0) = 0. Between the two luma limits it stays unchanged.
        If CameraPort.Luma < lnLumaMin Then lnGain = Math.Min(lnGain + lnStep, lnGainMax)
        If CameraPort.Luma > lnLumaMax Then lnGain = Math.Max(lnGain - lnStep, lnGainMin)

        ' This is True only when the clamped gain actually changed, so at a limit repeated calls
        ' return False and write no log.
        gf_Camera_AutoRaw = (lnGain <> CameraPort.GainRaw)
        If gf_Camera_AutoRaw Then
            CameraPort.GainRaw = lnGain
            Call gf_Log_Keep(SectionName, "자동 밝기를 " & lnGain & " 으로 바꾸었습니다.(명암: " & CameraPort.Luma & ")")
        End If
    End Function

    '=============================================================================================================================================
    ' 수동 밝기: INI 의 GAINRAW, EXPOSURE. 바뀌면 True
    '=============================================================================================================================================
    Public Function gf_Camera_ManualRaw() As Boolean
        ' Missing keys give 0. Both values are assigned on every call; the result only says
        ' whether either one differed from the camera's current value.
        Dim lnGain As Integer = CInt(Val(gf_Ini_Read("CAMERA", "GAINRAW", "0")))
        Dim lnExposure As Integer = CInt(Val(gf_Ini_Read("CAMERA", "EXPOSURE", "0")))

        gf_Camera_ManualRaw = (lnGain <> CameraPort.GainRaw) Or (lnExposure <> CameraPort.ExposureTimeRaw)

        CameraPort.GainRaw = lnGain
        CameraPort.ExposureTimeRaw = lnExposure
    End Function

End Module
