' STAND-IN: the station's peer devices, for running the program on a machine without them.
'  - LAN 1 and 2: the two host computers. Each 02 ... 03 frame is recorded and answered 02 'A' 03.
'  - LAN 3: the LAN IO board. Each frame (02 ... 03 or 10 02 ... 10 03) is recorded and answered
'    with its command letter in 02 ... 03; on 'L' (the loop wire) a sample image is dropped into the
'    camera folder, as the loop triggers the camera.
'  - COM1 / COM2: the IO board and the LED sign, reached through socat pty pairs (COMn beside the
'    program, COMn.peer here). Their frames are recorded; no answer can go back, since Mono never
'    raises SerialPort.DataReceived.
' Ports, folders and the sample plate come from the program's IDEALPR.ini. Usage:
'   mono Peers.exe <program folder> [sample plate, default 12가3456]
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Peers

    Private lsFolder As String
    Private lsPlate As String = "12가3456"
    Private loRecordLock As New Object

    Sub Main(args As String())
        lsFolder = Path.GetFullPath(args(0))
        If args.Length > 1 Then lsPlate = args(1)

        For lnPort As Integer = 1 To 3
            Dim lsPortNo As String = IniRead("LANPORT" & lnPort, "PORT")
            If lsPortNo.Length > 0 AndAlso lsPortNo <> "NONE" Then
                Dim loListener As New TcpListener(IPAddress.Loopback, CInt(lsPortNo))
                loListener.Start()
                Dim lnIndex As Integer = lnPort
                StartThread(Sub() Accept(loListener, lnIndex))
            End If
        Next

        For lnPort As Integer = 1 To 2
            Dim lsPeer As String = Path.Combine(lsFolder, IniRead("COMPORT" & lnPort, "NAME") & ".peer")
            Dim lnIndex As Integer = lnPort
            If File.Exists(lsPeer) Then StartThread(Sub() ReadSerial(lsPeer, lnIndex))
        Next

        Record("PEERS", "ready")
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Private Sub StartThread(aoWork As ThreadStart)
        Dim loThread As New Thread(aoWork)
        loThread.IsBackground = True
        loThread.Start()
    End Sub

    Private Function IniRead(asSection As String, asKey As String) As String
        Dim lbIn As Boolean = False
        For Each lsLine As String In File.ReadAllLines(Path.Combine(lsFolder, "IDEALPR.ini"), Encoding.UTF8)
            lsLine = lsLine.Trim()
            If lsLine.StartsWith("[") Then
                lbIn = String.Equals(lsLine.Trim("["c, "]"c), asSection, StringComparison.OrdinalIgnoreCase)
            ElseIf lbIn AndAlso lsLine.Contains("=") AndAlso
                   String.Equals(lsLine.Substring(0, lsLine.IndexOf("=")).Trim(), asKey, StringComparison.OrdinalIgnoreCase) Then
                Return lsLine.Substring(lsLine.IndexOf("=") + 1).Trim()
            End If
        Next
        Return String.Empty
    End Function

    Private Sub Record(asPeer As String, asText As String)
        SyncLock loRecordLock
            File.AppendAllText(Path.Combine(lsFolder, "peers.log"), Date.Now.ToString("HH:mm:ss.fff") & " " & asPeer & " " & asText & vbLf)
        End SyncLock
    End Sub

    Private Function ToHex(abFrame As List(Of Byte)) As String
        Return String.Join(" ", abFrame.Select(Function(b) b.ToString("X2")))
    End Function

    Private Sub Accept(aoListener As TcpListener, anPort As Integer)
        While True
            Dim loClient As TcpClient = aoListener.AcceptTcpClient()
            Record("LAN" & anPort, "connected")
            StartThread(Sub() Serve(loClient, anPort))
        End While
    End Sub

    Private Sub Serve(aoClient As TcpClient, anPort As Integer)
        Dim loStream As NetworkStream = aoClient.GetStream()
        Dim loFrame As New List(Of Byte)
        Dim lbBuf(1023) As Byte
        Dim lnLen As Integer

        Try
            Do
                lnLen = loStream.Read(lbBuf, 0, lbBuf.Length)
                For lnIdx As Integer = 0 To lnLen - 1
                    loFrame.Add(lbBuf(lnIdx))
                    If lbBuf(lnIdx) <> 3 Then Continue For

                    Record("LAN" & anPort, ToHex(loFrame))
                    Dim lnStart As Integer = loFrame.IndexOf(2)
                    Dim lbLetter As Byte = If(lnStart >= 0 AndAlso lnStart + 1 < loFrame.Count, loFrame(lnStart + 1), CByte(0))
                    loFrame.Clear()

                    If anPort < 3 Then
                        loStream.Write(New Byte() {2, AscW("A"c), 3}, 0, 3)
                    Else
                        loStream.Write(New Byte() {2, lbLetter, 3}, 0, 3)
                        If lbLetter = AscW("L"c) Then DropSample()
                    End If
                Next
            Loop While lnLen > 0
        Catch ex As Exception
        End Try
        Record("LAN" & anPort, "closed")
        aoClient.Close()
    End Sub

    Private Sub ReadSerial(asPeer As String, anPort As Integer)
        Dim loFrame As New List(Of Byte)
        Using loStream As New FileStream(asPeer, FileMode.Open, FileAccess.Read)
            Do
                Dim lnByte As Integer = loStream.ReadByte()
                If lnByte < 0 Then Exit Do
                loFrame.Add(CByte(lnByte))
                If lnByte = 3 Then
                    Record("COM" & anPort, ToHex(loFrame))
                    loFrame.Clear()
                End If
            Loop
        End Using
    End Sub

    ''' <summary>A plain mid-grey frame named after the sample plate, as the camera would take it.</summary>
    Private Sub DropSample()
        Dim lsCamera As String = Path.Combine(lsFolder, IniRead("CAMERA", "DEVICE"))
        Dim lsName As String = Date.Now.ToString("yyyyMMddHHmmssfff") & "_" & lsPlate & ".jpg"
        Dim lsTemp As String = Path.Combine(lsFolder, lsName & ".part")

        Using loImage As New Bitmap(1280, 960)
            Using loGraphic As Graphics = Graphics.FromImage(loImage)
                loGraphic.Clear(Color.FromArgb(128, 128, 128))
            End Using
            loImage.Save(lsTemp, ImageFormat.Jpeg)
        End Using
        File.Move(lsTemp, Path.Combine(lsCamera, lsName))
        Record("CAMERA", lsName)
    End Sub

End Module
