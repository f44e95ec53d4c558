Imports System.IO
Imports System.Text

''' <summary>
''' Station log. One file a day, Log\yyyyMMdd.log beside the exe, and the same line at the top of
''' frmMain.lstLog. Serial, socket and camera threads write here too, so the list box is reached
''' with BeginInvoke from any other thread.
''' </summary>
Module modSystem_Log

    '=============================================================================================================================================
    Private Const LOG_LIST_MAX As Integer = 1000

    ''' <summary>
    ''' Set by gf_Log_Create; until then it is Nothing and lines go only to the file.
    ''' </summary>
    Private loLogList As ListBox
    ''' <summary>
    ''' One writer at a time, so appends from different threads don't collide on the daily file.
    ''' </summary>
    Private loLogLock As New Object

    ''' <summary>
    ''' Carries the line to lf_Log_List when a worker thread hands it over through BeginInvoke.
    ''' </summary>
    Private Delegate Sub LogListDelegate(asLine As String)

    '=============================================================================================================================================
    ' 로그 폴더와 오늘 파일
    '=============================================================================================================================================
    Private Function lf_Log_Path() As String
        ' Recomputed on every call, so the first line after midnight starts a new file without any
        ' reset.
        lf_Log_Path = Path.Combine(My.Application.Info.DirectoryPath, "Log", Format(Now(), "yyyyMMdd") & ".log")
    End Function

    '=============================================================================================================================================
    ' 로그 생성 (frmMain Form_Load, UI 스레드)
    '=============================================================================================================================================
    Public Function gf_Log_Create() As Boolean
        Try
            loLogList = frmMain.lstLog
            ' Makes the Log folder beside the exe; CreateDirectory leaves an existing one alone.
            Directory.CreateDirectory(Path.GetDirectoryName(lf_Log_Path()))
            gf_Log_Create = True
        Catch ex As Exception
            gf_Log_Create = False
        End Try
    End Function

    '=============================================================================================================================================
    ' 로그 기록
    '=============================================================================================================================================
    Public Function gf_Log_Keep(ByVal asSection As String, ByVal asText As String) As Boolean
        ' The same text goes to the file and the list, e.g. "yyyy-MM-dd HH:mm:ss.fff [SYSTEM_GATE]
        ' text".
        Dim lsLine As String = Format(Now(), "yyyy-MM-dd HH:mm:ss.fff") & " [" & asSection & "] " & asText

        Try
            SyncLock loLogLock
                ' UTF8Encoding(False) writes no byte order mark, so each append adds only the
                ' text.
                File.AppendAllText(lf_Log_Path(), lsLine & vbCrLf, New UTF8Encoding(False))
            End SyncLock

            ' A disposed list, as at shutdown, is skipped while the file still gets the line.
            If loLogList IsNot Nothing AndAlso Not loLogList.IsDisposed Then
                If loLogList.InvokeRequired Then
                    ' BeginInvoke queues the insert on the UI thread and returns at once, so the
                    ' calling thread never waits on the form. If it throws, the file already holds
                    ' the line and False is returned.
                    loLogList.BeginInvoke(New LogListDelegate(AddressOf lf_Log_List), lsLine)
                Else
                    Call lf_Log_List(lsLine)
                End If
            End If

            gf_Log_Keep = True
        Catch ex As Exception
            gf_Log_Keep = False
        End Try
    End Function

    ''' <summary>
    ''' Runs only on the UI thread. The newest line goes to the top, and the oldest are removed from
    ''' the bottom until at most 1000 remain.
    ''' </summary>
    Private Sub lf_Log_List(ByVal asLine As String)
        With loLogList
            .Items.Insert(0, asLine)
            While .Items.Count > LOG_LIST_MAX
                .Items.RemoveAt(.Items.Count - 1)
            End While
        End With
    End Sub

    '=============================================================================================================================================
    ' 오늘 로그 파일 보기
    '=============================================================================================================================================
    Public Function gf_Log_View() As Boolean
        gf_Log_View = gf_App_Open(lf_Log_Path())
    End Function

    '=============================================================================================================================================
    ' 로그 목록 지우기 (파일은 그대로)
    '=============================================================================================================================================
    Public Function gf_Log_Clear() As Boolean
        Try
            ' Before gf_Log_Create the list is Nothing, so the catch returns False.
            loLogList.Items.Clear()
            gf_Log_Clear = True
        Catch ex As Exception
            gf_Log_Clear = False
        End Try
    End Function

End Module
