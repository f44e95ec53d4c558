Imports System.IO

Module modSystem_Image

    '=============================================================================================================================================
    Private SectionName As String = "SYSTEM_IMAGE"
    '---------------------------------------------------------------------------------------------------------------------------------------------
    ''' <summary>The image archive folder ([IMAGE] PATH, relative to the exe).</summary>
    Public gsImagePath As String = String.Empty

    '=============================================================================================================================================
    Public Function gf_Image_Create() As Boolean
        Try
            ' Path.Combine returns the INI value unchanged when it is an absolute path; a relative
            ' value such as the default "Image" lands under gsAppPath.
            gsImagePath = Path.Combine(gsAppPath, gf_Ini_Read("IMAGE", "PATH", "Image"))
            ' Nested folders are created as needed and an existing one is left alone. On failure
            ' gsImagePath is already set, so gf_Engine_FileSave will still try that folder.
            Directory.CreateDirectory(gsImagePath)
            gf_Image_Create = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "이미지 폴더 생성에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_Image_Create = False
        End Try
    End Function

    ''' <summary>
    ''' Nothing is held, so this always returns True.
    ''' </summary>
    Public Function gf_Image_Dispose() As Boolean
        gf_Image_Dispose = True
    End Function

End Module
