' STAND-IN: the camera device and its SDK. No camera is on this machine: the device is a folder,
' and each image file that appears in it while grabbing with the trigger on is one frame, handed
' on by its path. Gain and exposure are kept and reported as a camera would.
Imports System.IO
Imports System.Threading

Public Class CameraDevice

    Public Event FrameReady(asPath As String, anMilliseconds As Long)

    Private lsFolder As String
    Private lbOpen As Boolean = False
    Private lbGrab As Boolean = False
    Private loSeen As New HashSet(Of String)
    Private loThread As Thread

    Public Property Gain As Integer = 0
    Public Property ExposureRaw As Integer = 0

    ''' <summary>Exposure in µs: one raw step is 35 µs on this kind of sensor.</summary>
    Public ReadOnly Property ExposureAbs As Double
        Get
            Return ExposureRaw * 35.0
        End Get
    End Property

    Public Sub New(asFolder As String)
        lsFolder = asFolder
    End Sub

    Public Function Open() As Boolean
        lbOpen = Directory.Exists(lsFolder)
        Return lbOpen
    End Function

    Public Sub Close()
        lbOpen = False
        lbGrab = False
    End Sub

    Public Function StartGrab() As Boolean
        If Not lbOpen Then Return False
        SyncLock loSeen
            loSeen.Clear()
            loSeen.UnionWith(Directory.GetFiles(lsFolder))
        End SyncLock
        lbGrab = True
        loThread = New Thread(AddressOf Watch) With {.IsBackground = True}
        loThread.Start()
        Return True
    End Function

    Public Property TriggerMode As Boolean = False

    Public ReadOnly Property IsGrabbing As Boolean
        Get
            Return lbOpen AndAlso lbGrab AndAlso Directory.Exists(lsFolder)
        End Get
    End Property

    Private Sub Watch()
        Dim loMine As Thread = Thread.CurrentThread
        While lbGrab AndAlso loThread Is loMine
            Try
                For Each lsFile As String In Directory.GetFiles(lsFolder)
                    Dim lbNew As Boolean
                    SyncLock loSeen
                        lbNew = loSeen.Add(lsFile)
                    End SyncLock
                    If lbNew AndAlso TriggerMode AndAlso IsImage(lsFile) Then
                        Dim loWatch As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
                        WaitWritten(lsFile)
                        RaiseEvent FrameReady(lsFile, loWatch.ElapsedMilliseconds)
                    End If
                Next
            Catch ex As Exception
            End Try
            Thread.Sleep(100)
        End While
    End Sub

    Private Shared Function IsImage(asFile As String) As Boolean
        Select Case LCase(Path.GetExtension(asFile))
            Case ".jpg", ".jpeg", ".png", ".bmp"
                Return True
        End Select
        Return False
    End Function

    Private Shared Sub WaitWritten(asFile As String)
        For lnTry As Integer = 1 To 50
            Try
                Using New FileStream(asFile, FileMode.Open, FileAccess.Read, FileShare.None)
                End Using
                Dim lnSize As Long = New FileInfo(asFile).Length
                Thread.Sleep(20)
                If lnSize > 0 AndAlso lnSize = New FileInfo(asFile).Length Then Exit Sub
            Catch ex As IOException
                Thread.Sleep(20)
            End Try
        Next
    End Sub

End Class
