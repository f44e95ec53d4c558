Imports System.IO
Imports System.Text

''' <summary>
''' Application globals from My.Application.Info, and the station's settings file IDEALPR.ini
''' beside the exe, read and written by its own small INI reader (UTF-8, other lines kept).
''' </summary>
Module modSystem_App

    '=============================================================================================================================================
    Private SectionName As String = "SYSTEM_APP"
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public gsAppName As String = String.Empty
    Public gsAppDesc As String = String.Empty
    Public gsAppType As String = String.Empty
    Public gsAppVers As String = String.Empty
    Public gsAppPath As String = String.Empty

    Public gbAppExit As Boolean = False
    Public gbAppSet As Boolean = False
    Public gbAppLock As Boolean = False

    Public gsTerminalName As String = String.Empty
    Public gsAppPassword As String = String.Empty

    '=============================================================================================================================================
    ' 프로그램 정보 및 설정 불러오기
    '=============================================================================================================================================
    Public Function gf_App_Create() As Boolean
        Try
            ' Name, description, title, version and folder come from the assembly attributes. The
            ' INI reads below don't depend on gsAppPath, because gf_Ini_Path asks
            ' My.Application.Info itself.
            With My.Application.Info
                gsAppName = .ProductName
                gsAppDesc = .Description
                gsAppType = .Title
                gsAppVers = .Version.ToString
                gsAppPath = .DirectoryPath
            End With

            ' Missing keys leave both values empty. gf_Ini_Read already logs its own errors and
            ' returns the default, so this Catch mainly covers the assembly info.
            gsTerminalName = gf_Ini_Read("APP", "TERMINAL", "")
            gsAppPassword = gf_Ini_Read("APP", "PASSWORD", "")

            gf_App_Create = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "프로그램 정보 불러오기에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_App_Create = False
        End Try
    End Function

    Public Function gf_App_Dispose() As Boolean
        gf_App_Dispose = True
    End Function

    '=============================================================================================================================================
    ' 파일이나 주소를 데스크톱 프로그램으로 열기 (Mono 에서는 xdg-open)
    '=============================================================================================================================================
    Public Function gf_App_Open(ByVal asTarget As String) As Boolean
        Try
            ' Under Mono on Unix the target goes to xdg-open. It is wrapped in quotes so a path
            ' with spaces stays one argument. Elsewhere it is handed straight to Process.Start.
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                Process.Start("xdg-open", """" & asTarget & """")
            Else
                Process.Start(asTarget)
            End If
            gf_App_Open = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, asTarget & " 열기에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_App_Open = False
        End Try
    End Function

    '=============================================================================================================================================
    ' INI 파일
    '=============================================================================================================================================
    Public Function gf_Ini_Path() As String
        ' The INI is always looked for in the executable's folder, whatever the current directory
        ' is.
        gf_Ini_Path = Path.Combine(My.Application.Info.DirectoryPath, "IDEALPR.ini")
    End Function

    Private Function lf_Ini_Lines() As List(Of String)
        ' A missing file reads as no lines, so every read falls back to its default and the first
        ' write creates the file.
        If File.Exists(gf_Ini_Path()) Then
            lf_Ini_Lines = New List(Of String)(File.ReadAllLines(gf_Ini_Path(), Encoding.UTF8))
        Else
            lf_Ini_Lines = New List(Of String)
        End If
    End Function

    ''' <summary>
    ''' Finds asKey in [asSection]. Returns the line index of the key (or -1) and, through
    ''' anSectionEnd, the index after the section's last line (-1 when the section is missing).
    ''' </summary>
    Private Function lf_Ini_Find(loLines As List(Of String), asSection As String, asKey As String, ByRef anSectionEnd As Integer) As Integer
        ' lbIn is True while the loop is inside a header that matches asSection.
        Dim lbIn As Boolean = False
        Dim lsLine As String

        lf_Ini_Find = -1
        anSectionEnd = -1

        For lnIdx As Integer = 0 To loLines.Count - 1
            lsLine = Trim(loLines(lnIdx))
            ' A header matches without regard to case or to spaces inside the brackets, so "[
            ' camera ]" matches "CAMERA". Every header resets lbIn, so a repeated section is
            ' searched again.
            If lsLine.StartsWith("[") And lsLine.EndsWith("]") Then
                lbIn = String.Equals(Mid(lsLine, 2, lsLine.Length - 2).Trim, asSection, StringComparison.OrdinalIgnoreCase)
                ' Pointing just past the header lets a key be inserted even into an empty section.
                If lbIn Then anSectionEnd = lnIdx + 1
            ElseIf lbIn And lsLine.Length > 0 Then
                anSectionEnd = lnIdx + 1
                ' The key is the trimmed text before the first "=", compared without case. If a
                ' key appears twice, the loop keeps going and the last one wins.
                If InStr(lsLine, "=") > 0 AndAlso String.Equals(Trim(Left(lsLine, InStr(lsLine, "=") - 1)), asKey, StringComparison.OrdinalIgnoreCase) Then
                    lf_Ini_Find = lnIdx
                End If
            End If
        Next
    End Function

    Public Function gf_Ini_Read(ByVal asSection As String, ByVal asKey As String, ByVal asDefault As String) As String
        Dim loLines As List(Of String)
        Dim lnEnd As Integer
        Dim lnLine As Integer

        Try
            loLines = lf_Ini_Lines()
            lnLine = lf_Ini_Find(loLines, asSection, asKey, lnEnd)
            If lnLine < 0 Then
                gf_Ini_Read = asDefault
            Else
                ' The value is everything after the first "=", trimmed, so "A = b=c" reads "b=c".
                gf_Ini_Read = Trim(Mid(loLines(lnLine), InStr(loLines(lnLine), "=") + 1))
            End If
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "설정 읽기에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_Ini_Read = asDefault
        End Try
    End Function

    Public Function gf_Ini_Write(ByVal asSection As String, ByVal asKey As String, ByVal asValue As String) As Boolean
        Dim loLines As List(Of String)
        Dim lnEnd As Integer
        Dim lnLine As Integer

        Try
            loLines = lf_Ini_Lines()
            lnLine = lf_Ini_Find(loLines, asSection, asKey, lnEnd)
            ' An existing key is rewritten in place as key=value, losing its old spacing and case.
            ' Otherwise the key goes at the end of its section, or a new section is appended at
            ' the end of the file.
            If lnLine >= 0 Then
                loLines(lnLine) = asKey & "=" & asValue
            ElseIf lnEnd >= 0 Then
                loLines.Insert(lnEnd, asKey & "=" & asValue)
            Else
                loLines.Add("[" & asSection & "]")
                loLines.Add(asKey & "=" & asValue)
            End If
            ' The whole file is read and rewritten on every write, keeping all other lines, as
            ' UTF-8 without a byte-order mark.
            File.WriteAllLines(gf_Ini_Path(), loLines, New UTF8Encoding(False))
            gf_Ini_Write = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "설정 저장에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_Ini_Write = False
        End Try
    End Function

End Module
