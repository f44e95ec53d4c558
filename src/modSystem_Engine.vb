Imports System.IO

''' <summary>
''' Plate recognition: the plate globals, the engine calls, the image archive copy and the picture
''' shown on frmMain ([ENGINE] in the INI).
''' </summary>
Module modSystem_Engine

    '=============================================================================================================================================
    Private SectionName As String = "SYSTEM_ENGINE"
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public Structure TYPE_PLATE_AREA
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    ''' <summary>"0000" when no plate was read.</summary>
    Public gsPlateID As String = "0000"
    ''' <summary>The digits of the plate; "" when not read.</summary>
    Public gsPlateNo As String = String.Empty
    ''' <summary>0 exact plate, 1 digits only.</summary>
    Public gnPlateMode As Integer = 0
    ''' <summary>
    ''' A successful gf_Engine_FileOCR fills the name, type and size fields. Every engine reply
    ''' fills the time and result fields, found or not. gf_Engine_FileSave sets the file name and
    ''' gf_Engine_FileOpen sets the path. gsPlateDesc is only ever reset here, by gf_Engine_Clear.
    ''' </summary>
    Public gsPlateName As String = String.Empty
    Public gsPlateType As String = String.Empty
    Public gnPlateTime As Long = 0
    Public gnPlateWidth As Integer = 0
    Public gnPlateHeight As Integer = 0
    Public gnPlateResult As Integer = 0
    Public gsPlateResult As String = String.Empty
    Public gsPlateFileName As String = String.Empty
    Public gsPlateFilePath As String = String.Empty
    Public gsPlateDesc As String = String.Empty
    ''' <summary>1 searches only grPlateArea (image pixels).</summary>
    Public gnPlateRange As Integer = 0
    ''' <summary>
    ''' The search rectangle, in image pixels. gf_Engine_Create loads it from [ENGINE]
    ''' LEFT/TOP/RIGHT/BOTTOM and gf_Engine_Save writes it back. lf_Engine_Area and
    ''' gf_Engine_FileShow use it only when gnPlateRange is 1.
    ''' </summary>
    Public grPlateArea As TYPE_PLATE_AREA

    Public PlateMouseDw As Point
    Public PlateMouseUp As Point
    Public PlateMouseSw As Boolean = False

    ''' <summary>
    ''' Created by gf_Engine_Create and set to Nothing by gf_Engine_Dispose. A gf_Engine_FileOCR
    ''' call outside that span makes Read throw, and the catch logs it as a failed read.
    ''' </summary>
    Private loEngine As PlateEngine

    '=============================================================================================================================================
    Public Function gf_Engine_Create() As Boolean
        Try
            ' Val takes the leading number of the INI text, so a missing or non-numeric value
            ' gives 0, and "12.7" becomes 13 after CInt. A value beyond Integer range makes CInt
            ' throw, so the catch returns False and the engine is never created.
            gnPlateMode = CInt(Val(gf_Ini_Read("ENGINE", "MODE", "0")))
            gnPlateRange = CInt(Val(gf_Ini_Read("ENGINE", "RANGE", "0")))
            grPlateArea.Left = CInt(Val(gf_Ini_Read("ENGINE", "LEFT", "0")))
            grPlateArea.Top = CInt(Val(gf_Ini_Read("ENGINE", "TOP", "0")))
            grPlateArea.Right = CInt(Val(gf_Ini_Read("ENGINE", "RIGHT", "0")))
            grPlateArea.Bottom = CInt(Val(gf_Ini_Read("ENGINE", "BOTTOM", "0")))

            ' The engine exists before the globals are reset, so a True result means
            ' gf_Engine_FileOCR can run at once with gsPlateID at "0000".
            loEngine = New PlateEngine()
            Call gf_Engine_Clear()

            gf_Engine_Create = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "인식엔진 생성에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_Engine_Create = False
        End Try
    End Function

    ''' <summary>
    ''' Only the reference is dropped; any OCR call then fails into its catch until gf_Engine_Create
    ''' runs again.
    ''' </summary>
    Public Function gf_Engine_Dispose() As Boolean
        loEngine = Nothing
        gf_Engine_Dispose = True
    End Function

    ''' <summary>
    ''' Resets every per-read global to its no-plate value, including the file name and path. The
    ''' mode and the search-area settings are kept. Calling it before a read, as gf_Engine_FileOpen
    ''' does, keeps one read's results out of the next.
    ''' </summary>
    Public Function gf_Engine_Clear() As Boolean
        gsPlateID = "0000"
        gsPlateNo = String.Empty
        gsPlateName = String.Empty
        gsPlateType = String.Empty
        gnPlateTime = 0
        gnPlateWidth = 0
        gnPlateHeight = 0
        gnPlateResult = 0
        gsPlateResult = String.Empty
        gsPlateFileName = String.Empty
        gsPlateFilePath = String.Empty
        gsPlateDesc = String.Empty
        gf_Engine_Clear = True
    End Function

    ''' <summary>
    ''' Returns Rectangle.Empty unless gnPlateRange is 1; otherwise it turns the stored edges into
    ''' position and size. Example: Left 100, Top 50, Right 400, Bottom 200 gives X 100, Y 50, Width
    ''' 300, Height 150.
    ''' </summary>
    Private Function lf_Engine_Area() As Rectangle
        If gnPlateRange <> 1 Then Return Rectangle.Empty
        With grPlateArea
            Return Rectangle.FromLTRB(.Left, .Top, .Right, .Bottom)
        End With
    End Function

    '=============================================================================================================================================
    ' 번호 인식 (gsPlateFilePath)
    '=============================================================================================================================================
    Public Function gf_Engine_FileOCR() As Boolean
        Dim loResult As PlateEngine.PlateResult
        Dim lsLetter As String = String.Empty

        Try
            ' Reads whatever gsPlateFilePath holds, so the caller must set the path first.
            loResult = loEngine.Read(gsPlateFilePath, lf_Engine_Area())

            ' Time, message and the 1/0 flag are stored before the Found test, so a failed read
            ' still reports how long it took and the engine's message.
            gnPlateTime = loResult.Milliseconds
            gsPlateResult = loResult.Message
            gnPlateResult = IIf(loResult.Found, 1, 0)

            ' With no plate, the ID, digits, name and type keep their earlier values. Those are
            ' the cleared ones when gf_Engine_Clear ran first.
            If Not loResult.Found Then
                gf_Engine_FileOCR = False
                Exit Function
            End If

            gsPlateID = loResult.Plate
            gnPlateWidth = loResult.Box.Width
            gnPlateHeight = loResult.Box.Height

            ' Rebuilt from empty so no digits from an earlier read remain. Example: "12가3456"
            ' gives "123456".
            gsPlateNo = String.Empty
            For Each lcChar As Char In gsPlateID
                If Char.IsDigit(lcChar) Then gsPlateNo &= lcChar
            Next

            ' Takes the fifth character from the end, the letter before the last four digits.
            ' "12가3456" (7 characters) reads position 3, "가"; "123가4567" reads position 4. An ID
            ' shorter than five characters makes Mid throw, so the catch logs and returns False
            ' with the ID, size and digits already set.
            lsLetter = Mid(gsPlateID, gsPlateID.Length - 4, 1)
            ' The first matching case wins: 아, 바, 사, 자 give "영업용"; 하, 허, 호 give "렌터카"; 배 gives
            ' "택배". Any other character, a digit included, gives "자가용".
            Select Case True
                Case InStr("아바사자", lsLetter) > 0
                    gsPlateName = "영업용"
                Case InStr("하허호", lsLetter) > 0
                    gsPlateName = "렌터카"
                Case lsLetter = "배"
                    gsPlateName = "택배"
                Case Else
                    gsPlateName = "자가용"
            End Select

            ' The character count plus "자리", e.g. "8자리" for "123가4567".
            gsPlateType = gsPlateID.Length & "자리"

            gf_Engine_FileOCR = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "번호 인식에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_Engine_FileOCR = False
        End Try
    End Function

    '=============================================================================================================================================
    ' 영상 보관 (gsImagePath\yyyyMMdd\yyyyMMddHHmmssfff_번호.확장자)
    '=============================================================================================================================================
    Public Function gf_Engine_FileSave() As Boolean
        Dim lsFolder As String
        ' One timestamp serves both the day folder and the file name, so a copy made across
        ' midnight still lands in the folder its name matches.
        Dim ldNow As Date = Now()

        Try
            ' Needs gsImagePath from gf_Image_Create. CreateDirectory leaves an existing day
            ' folder alone.
            lsFolder = Path.Combine(gsImagePath, Format(ldNow, "yyyyMMdd"))
            Directory.CreateDirectory(lsFolder)

            ' The name is the millisecond stamp, an underscore, the plate ID ("0000" when nothing
            ' was read) and the source extension, e.g. yyyyMMddHHmmssfff_12가3456.jpg.
            gsPlateFileName = Format(ldNow, "yyyyMMddHHmmssfff") & "_" & gsPlateID & Path.GetExtension(gsPlateFilePath)
            ' An existing file of the same name is overwritten and the source stays in place. A
            ' missing source makes Copy throw into the catch, with gsPlateFileName already set.
            File.Copy(gsPlateFilePath, Path.Combine(lsFolder, gsPlateFileName), True)

            gf_Engine_FileSave = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "영상 저장에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_Engine_FileSave = False
        End Try
    End Function

    '=============================================================================================================================================
    ' 영상 표시 (파일은 잠그지 않음, 검색영역 표시)
    '=============================================================================================================================================
    Public Function gf_Engine_FileShow() As Boolean
        Dim loImage As Bitmap
        Dim loOld As Image

        Try
            ' Reading the bytes into memory keeps the file from being held open. Copying into a
            ' new Bitmap detaches the picture from the stream, so both can be disposed at End
            ' Using.
            Using loStream As New MemoryStream(File.ReadAllBytes(gsPlateFilePath)), loFile As Image = Image.FromStream(loStream)
                loImage = New Bitmap(loFile)
            End Using

            ' The rectangle is drawn in image pixel coordinates with a 4-pixel red pen, on the
            ' in-memory copy only, never on the file.
            If gnPlateRange = 1 Then
                Using loGraphic As Graphics = Graphics.FromImage(loImage)
                    Using loPen As New Pen(Color.Red, 4)
                        loGraphic.DrawRectangle(loPen, lf_Engine_Area())
                    End Using
                End Using
            End If

            ' The new image goes on the box before the old one is disposed, so the box is not left
            ' showing a disposed image. On the first call the old image is Nothing and nothing is
            ' disposed.
            loOld = frmMain.picCamera.Image
            frmMain.picCamera.Image = loImage
            If loOld IsNot Nothing Then loOld.Dispose()

            gf_Engine_FileShow = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "영상 표시에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_Engine_FileShow = False
        End Try
    End Function

    '=============================================================================================================================================
    ' 파일 열어 인식 (저장하지 않음)
    '=============================================================================================================================================
    Public Function gf_Engine_FileOpen() As Boolean
        Try
            Using loDialog As New OpenFileDialog()
                loDialog.Filter = "이미지 파일|*.jpg;*.jpeg;*.png;*.bmp|모든 파일|*.*"
                If loDialog.ShowDialog(frmMain) <> DialogResult.OK Then
                    gf_Engine_FileOpen = False
                    Exit Function
                End If

                ' A cancelled dialog returns False before anything is cleared. Clearing before
                ' taking the new path keeps the previous read's results out of this one.
                Call gf_Engine_Clear()
                gsPlateFilePath = loDialog.FileName
            End Using

            ' The OCR and show results are not checked, so True only means the dialog was
            ' confirmed, even if no plate was read. gf_Engine_FileSave is not called, so the image
            ' is not archived.
            Call gf_Engine_FileOCR()
            Call gf_Engine_FileShow()
            Call frmMain.lf_Access_Data("SHOW")

            gf_Engine_FileOpen = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "파일 인식에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_Engine_FileOpen = False
        End Try
    End Function

    '=============================================================================================================================================
    ' 검색영역 저장
    '=============================================================================================================================================
    Public Function gf_Engine_Save() As Boolean
        ' And, not AndAlso, is used, so all five keys are written even when an earlier write
        ' fails, and the result is True only if every write succeeded. gnPlateMode is not saved
        ' here.
        gf_Engine_Save = gf_Ini_Write("ENGINE", "RANGE", gnPlateRange.ToString) _
                     And gf_Ini_Write("ENGINE", "LEFT", grPlateArea.Left.ToString) _
                     And gf_Ini_Write("ENGINE", "TOP", grPlateArea.Top.ToString) _
                     And gf_Ini_Write("ENGINE", "RIGHT", grPlateArea.Right.ToString) _
                     And gf_Ini_Write("ENGINE", "BOTTOM", grPlateArea.Bottom.ToString)
    End Function

End Module
