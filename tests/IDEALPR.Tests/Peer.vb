Imports System.Text

''' <summary>
''' The test's own device peer: a TcpListener on 127.0.0.1 (a host answering 02 'A' 03, or the LAN
''' IO board answering each command letter), or the far end of a COM pty pair. It keeps every byte.
''' </summary>
Public Class Peer

    ''' <summary>
    ''' None only records; Host answers each received 03 byte with 02 41 03; Letter answers it with
    ''' 02, then the byte that followed the last 02 received, then 03.
    ''' </summary>
    Public Enum Reply
        None
        Host
        Letter
    End Enum

    ''' <summary>
    ''' Every byte read by any Serve thread, in arrival order and not split per connection; guarded
    ''' by SyncLock because several Serve threads and the test thread all touch it.
    ''' </summary>
    Private ReadOnly loBytes As New List(Of Byte)
    Private ReadOnly loClients As New List(Of TcpClient)
    Public Listener As TcpListener
    Public Answer As Reply

    ''' <summary>
    ''' Accepting runs on its own thread. While Listener is stopped, AcceptTcpClient throws, so the
    ''' loop sleeps 100 ms and tries again. A later Listener.Start therefore resumes accepting
    ''' without a new Peer.
    ''' </summary>
    Public Sub New(anPort As Integer, aeReply As Reply)
        Answer = aeReply
        Listener = New TcpListener(IPAddress.Loopback, anPort)
        Listener.Start()
        Background(Sub()
                       While True
                           Try
                               Dim loClient As TcpClient = Listener.AcceptTcpClient()
                               SyncLock loClients
                                   loClients.Add(loClient)
                               End SyncLock
                               Background(Sub() Serve(loClient.GetStream()))
                           Catch ex As Exception
                               Thread.Sleep(100)
                           End Try
                       End While
                   End Sub)
    End Sub

    ''' <summary>
    ''' Used only by Serial: Listener stays Nothing and Answer keeps its default Reply.None, so
    ''' Serve never writes to the read-only stream.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Shared Function Serial(asPeer As String) As Peer
        Dim loPeer As New Peer()
        ' When the pty path does not exist, the returned peer records nothing.
        If File.Exists(asPeer) Then Background(Sub() loPeer.Serve(New FileStream(asPeer, FileMode.Open, FileAccess.Read)))
        Return loPeer
    End Function

    ''' <summary>
    ''' Background threads, so blocked reads and accepts do not keep the test process alive.
    ''' </summary>
    Private Shared Sub Background(aoWork As ThreadStart)
        Dim loThread As New Thread(aoWork) With {.IsBackground = True}
        loThread.Start()
    End Sub

    Private Sub Serve(aoStream As Stream)
        Dim lbBuf(1023) As Byte
        Dim lnLen As Integer
        Try
            Do
                ' Read returns 0 when the far end closes, which ends the loop; a socket closed by
                ' Drop throws instead, and the exception is swallowed below.
                lnLen = aoStream.Read(lbBuf, 0, lbBuf.Length)
                For lnIdx As Integer = 0 To lnLen - 1
                    SyncLock loBytes
                        loBytes.Add(lbBuf(lnIdx))
                    End SyncLock
                    ' Replies go out per 03 byte, so two frames arriving in one read get two
                    ' answers.
                    If lbBuf(lnIdx) = 3 AndAlso Answer = Reply.Host Then aoStream.Write(New Byte() {2, 65, 3}, 0, 3)
                    If lbBuf(lnIdx) = 3 AndAlso Answer = Reply.Letter Then aoStream.Write(New Byte() {2, LastLetter(), 3}, 0, 3)
                Next
            Loop While lnLen > 0
        Catch ex As Exception
        End Try
    End Sub

    Private Function LastLetter() As Byte
        SyncLock loBytes
            ' Only called right after a 03 was stored, so the byte after the last 02 exists. With
            ' no 02 at all, LastIndexOf gives -1 and the first byte is returned. Example: received
            ' 02 53 03 gives 53, so Letter replies 02 53 03.
            Return loBytes(loBytes.LastIndexOf(2) + 1)
        End SyncLock
    End Function

    ''' <summary>Closes the connections the program made, as a peer that went away.</summary>
    Public Sub Drop()
        SyncLock loClients
            ' Closing makes each Serve thread's Read end, and clearing resets Connections to 0;
            ' the listener keeps accepting unless it was stopped.
            loClients.ForEach(Sub(c) c.Close())
            loClients.Clear()
        End SyncLock
    End Sub

    Public ReadOnly Property Connections As Integer
        Get
            SyncLock loClients
                ' Counts clients accepted since the last Drop, including ones the far end has
                ' since closed.
                Return loClients.Count
            End SyncLock
        End Get
    End Property

    Public Sub Clear()
        ' Lets WaitFor match only bytes that arrive after this call; connections stay open.
        SyncLock loBytes
            loBytes.Clear()
        End SyncLock
    End Sub

    ''' <summary>Everything received, as hex "02 53 03".</summary>
    Public ReadOnly Property Hex As String
        Get
            SyncLock loBytes
                ' Upper-case two-digit pairs joined by single spaces; for example, bytes 2, 83, 3
                ' give 02 53 03.
                Return String.Join(" ", loBytes.Select(Function(b) b.ToString("X2")))
            End SyncLock
        End Get
    End Property

    Public Function WaitFor(asHex As String, Optional anSeconds As Integer = 5) As Boolean
        Dim loWatch As Stopwatch = Stopwatch.StartNew()
        ' Plain substring match over everything received since the last Clear, polled every 50 ms
        ' until the time runs out.
        Do
            If Hex.Contains(asHex) Then Return True
            Thread.Sleep(50)
        Loop While loWatch.Elapsed.TotalSeconds < anSeconds
        Return False
    End Function

    Public Shared Function ToHex(asText As String) As String
        ' Code page 949 encodes each Hangul syllable as two bytes and ASCII as one: 가 gives B0 A1
        ' and 1 gives 31, the same bytes the expected frames spell out.
        Return String.Join(" ", Encoding.GetEncoding(949).GetBytes(asText).Select(Function(b) b.ToString("X2")))
    End Function

End Class
