' Connects as a TCP client to PortIP and PortNo, with a 1500 ms timer that closes the socket if
' Connect has not returned by then. Once connected, a background thread reads up to 255 bytes at a
' time and turns them into hex text in lsRXData. On each 03 byte it passes the 02...03 frame to
' DataEvent on the UI thread through the TxtBox control. PortStatus probes the socket and
' overwrites lbPortOpen; the reader thread and DataSend rely on that probe, while DataWrite trusts
' the flag alone. PortClose stops the timer, aborts the reader and closes the stream and socket,
' and every result is logged under CLASS_LANPORT.
#Region " IMPORTS "
Imports System
Imports System.Timers
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Windows.Forms
Imports IDEA_LPR.modSystem_Log
#End Region

Public Class clsLanPort
    Private SectionName As String = "CLASS_LANPORT"
    '=============================================================================================================================================
    Dim LanSocket As TcpClient
    Dim LanThread As Thread
    Dim LanStream As NetworkStream
    ''' <summary>
    ''' WithEvents lets LanTimer_Timer handle Elapsed for whichever timer instance PortOpen assigned
    ''' most recently.
    ''' </summary>
    Dim WithEvents LanTimer As Timers.Timer

    ''' <summary>
    ''' Set True at the start of a connect attempt and cleared by the timer, by a failed connect and
    ''' by PortClose. It is also recomputed from the socket each time PortStatus runs.
    ''' </summary>
    Dim lbPortOpen As Boolean = False
    ''' <summary>
    ''' Nothing in this class sets this True; only the Alive setter can.
    ''' </summary>
    Dim lbPortAlive As Boolean = False
    Dim lnPortIndex As Integer = 0
    ''' <summary>
    ''' "NONE" or an empty string counts as unset in PortOpen. Any other value must be a literal IP
    ''' address, because IPAddress.Parse does no name lookup.
    ''' </summary>
    Dim lsPortIP As String = String.Empty
    ''' <summary>
    ''' Converted implicitly to an Integer at Connect, so "5000" works, while non-numeric text
    ''' throws and PortOpen returns False.
    ''' </summary>
    Dim lsPortNo As String = String.Empty
    ''' <summary>
    ''' Appended by the reader thread and readable through RXData from any thread.
    ''' </summary>
    Dim lsRXData As String = String.Empty
    Dim lsTXData As String = String.Empty

    ''' <summary>
    ''' The reader thread calls Invoke on it, so it must have a created handle before the first 03
    ''' arrives.
    ''' </summary>
    Dim loTxtBox As TextBox

    Public Delegate Sub DataReceiveDelegate(asStr As String)
    '=============================================================================================================================================
    Public Sub New()
        lbPortOpen = False
        lbPortAlive = False
        lnPortIndex = 0
        lsPortIP = String.Empty
        lsPortNo = String.Empty
        lsRXData = String.Empty
        lsTXData = String.Empty
    End Sub
    '=============================================================================================================================================
    Public Property Status() As Boolean
        Get
            Return lbPortOpen
        End Get
        Set(ByVal Value As Boolean)
            ' Changes only the flag. The next PortStatus call replaces it with the socket's actual
            ' state.
            lbPortOpen = Value
        End Set
    End Property
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public Property Alive() As Boolean
        Get
            Return lbPortAlive
        End Get
        Set(ByVal Value As Boolean)
            lbPortAlive = Value
        End Set
    End Property
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public Property PortIndex() As Integer
        Get
            Return lnPortIndex
        End Get
        Set(ByVal Value As Integer)
            lnPortIndex = Value
        End Set
    End Property
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public Property PortIP() As String
        Get
            Return lsPortIP
        End Get
        Set(ByVal Value As String)
            lsPortIP = Value
        End Set
    End Property
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public Property PortNo() As String
        Get
            Return lsPortNo
        End Get
        Set(ByVal Value As String)
            lsPortNo = Value
        End Set
    End Property
    '--------------------------------------------------------------------------
    ' RX 수신 문자열 (프로퍼티)
    '--------------------------------------------------------------------------
    Public Property RXData() As String
        Get
            Return lsRXData
        End Get
        Set(ByVal Value As String)
            lsRXData = Value
        End Set
    End Property

    '--------------------------------------------------------------------------
    ' TX 송신 문자열 (프로퍼티)
    '--------------------------------------------------------------------------
    Public Property TXData() As String
        Get
            Return lsTXData
        End Get
        Set(ByVal Value As String)
            lsTXData = Value
        End Set
    End Property

    '--------------------------------------------------------------------------
    ' 수신 문자열 출력을 위한 텍스트박스 (프로퍼티)
    '--------------------------------------------------------------------------
    Public Property TxtBox() As TextBox
        Get
            Return loTxtBox
        End Get
        Set(ByVal Value As TextBox)
            loTxtBox = Value
        End Set
    End Property
    '=============================================================================================================================================
    Private Sub LanTimer_Timer() Handles LanTimer.Elapsed
        ' Runs on a thread-pool thread when the connect deadline passes. Closing the socket makes
        ' the blocked Connect throw, so PortOpen ends in its catch and returns False.
        lbPortOpen = False
        lbPortAlive = False
        LanSocket.Close()
        LanSocket.Dispose()
    End Sub
    '=============================================================================================================================================
    Function PortOpen() As Boolean
        '포트명 미설정
        If lsPortIP = "NONE" Then
            Return False
        End If

        If lsPortNo = "NONE" Then
            Return False
        End If

        If lsPortIP.Length < 1 Then
            Return False
        End If

        If lsPortNo.Length < 1 Then
            Return False
        End If

        Try
            ' A new timer is created for each attempt and starts the 1500 ms deadline before the
            ' blocking Connect.
            LanTimer = New System.Timers.Timer()
            LanTimer.Interval = 1500
            LanTimer.Start()

            ' True during the attempt. The timer handler or the catch resets it if the connect
            ' fails.
            lbPortOpen = True
            lbPortAlive = False

            LanSocket = New TcpClient()
            LanSocket.Connect(IPAddress.Parse(lsPortIP), lsPortNo)

            ' Stopping right after Connect returns cancels the deadline, so a connect that
            ' finishes within 1500 ms is kept.
            LanTimer.Stop()

            ' A Read that gets no data for 3000 ms throws an IOException, which the reader loop
            ' swallows. An idle link therefore makes the loop re-check PortStatus about every
            ' three seconds.
            LanSocket.ReceiveTimeout = 3000
            LanSocket.SendTimeout = 3000

            LanStream = LanSocket.GetStream

            ' The reader starts only after LanStream exists, because it reads from it at once. As
            ' a background thread it does not keep the process alive on exit.
            LanThread = New Thread(New ThreadStart(AddressOf DataReceived))
            LanThread.IsBackground = True
            LanThread.Start()

            gf_Log_Keep(SectionName, "LAN포트 " & lnPortIndex & "번 포트 연결에 성공하였습니다.")
            Return True
        Catch ex As Exception

            ' The connect deadline is over; a timer left running would fire again every 1500 ms.
            LanTimer.Stop()
            lbPortOpen = False

            gf_Log_Keep(SectionName, "LAN포트 " & lnPortIndex & "번 포트 연결에 실패하였습니다.")

            Return False
        End Try
    End Function
    '=============================================================================================================================================

    Function PortClose() As Boolean
        Try
            ' Clearing the flags first makes DataWrite refuse further text while the rest of the
            ' teardown runs.
            lbPortOpen = False
            lbPortAlive = False

            ' If PortOpen never reached its Try, LanTimer is Nothing and this call throws. The
            ' method then logs failure and returns False, skipping the remaining steps.
            LanTimer.Stop()
            LanTimer.Dispose()

            ' The reader is stopped before the stream and socket are closed under it. Its
            ' ThreadAbortException catch keeps the abort from being logged as a receive failure.
            LanThread.Abort()
            LanStream.Close()

            LanSocket.Close()
            LanSocket.Dispose()

            gf_Log_Keep(SectionName, "LAN포트 " & lnPortIndex & "번 포트 끊기에 성공하였습니다.")
            Return True
        Catch ex As Exception

            gf_Log_Keep(SectionName, "LAN포트 " & lnPortIndex & "번 포트 끊기에 실패하였습니다.")

            Return False
        End Try
    End Function
    '=============================================================================================================================================
    Private Function SocketStatus() As Boolean
        Try
            If LanSocket.Connected Then

                ' A readable socket with no bytes waiting means the peer has closed or reset the
                ' connection. Poll waits up to 1000 microseconds, and And evaluates both operands,
                ' so Poll runs even when data is waiting.
                If LanSocket.Client.Available = 0 And LanSocket.Client.Poll(1000, SelectMode.SelectRead) Then
                    Return False
                Else
                    Return True
                End If

            Else

                Return False
            End If
        Catch ex As Exception
            ' A Nothing or disposed LanSocket throws here and counts as disconnected.
            Return False
        End Try
    End Function
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Function PortStatus() As Boolean
        Try
            ' The open flag now follows the socket, so a peer that hung up turns Status False for
            ' every caller.
            lbPortOpen = SocketStatus()
            If lbPortOpen Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Function PortAlive() As Boolean
        Try
            If lbPortAlive Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    '=============================================================================================================================================
    Function DataWrite(asText As String) As Boolean
        Dim lbBuf() As Byte

        Try
            ' Only the flag is checked here, unlike DataSend, which probes the socket first. A
            ' dropped peer shows up as a Write exception instead.
            If lbPortOpen Then
                ' Encoding.Default decides the bytes, so non-ASCII text depends on the runtime and
                ' machine settings.
                lbBuf = System.Text.Encoding.Default.GetBytes(asText)
                LanStream.Write(lbBuf, 0, lbBuf.Length)
                LanStream.Flush()
                gf_Log_Keep(SectionName, "LAN포트 " & lnPortIndex & "번 문자 송신 : " & asText)

                Return True
            Else
                gf_Log_Keep(SectionName, "LAN포트 " & lnPortIndex & "번 문자 송신에 실패하였습니다.")
                Return False
            End If
        Catch ex As Exception
            gf_Log_Keep(SectionName, "LAN포트 " & lnPortIndex & "번 문자 송신에 실패하였습니다.(원인: " & ex.Message & ")")
            Return False
        End Try
    End Function
    '=============================================================================================================================================
    ' 데이터 바이트배열 타입 송신
    ' 입력값 : abBuf() as Byte = 송신값 바이트배열
    ' 리턴값 : True=성공, False=실패
    '=============================================================================================================================================
    Function DataSend(abBuf() As Byte) As Boolean
        Dim lnIdx As Integer

        Try
            ' Probing first rejects a peer that has already closed, at a cost of up to about 1 ms
            ' per send.
            If PortStatus() Then
                LanStream.Write(abBuf, 0, abBuf.Length)
                LanStream.Flush()

                lsTXData = String.Empty
                For lnIdx = 0 To UBound(abBuf)
                    ' Each byte becomes two hex digits and a space, so bytes 16, 3 give "10 03 ".
                    lsTXData &= Right("00" & Hex(abBuf(lnIdx)), 2) & Space(1)
                Next

                gf_Log_Keep(SectionName, "LAN포트 " & lnPortIndex & "번 포트 송신 : " & lsTXData)
                Return True
            Else
                gf_Log_Keep(SectionName, "LAN포트 " & lnPortIndex & "번 포트 송신에 실패하였습니다.")
                Return False
            End If
        Catch ex As Exception
            gf_Log_Keep(SectionName, "LAN포트 " & lnPortIndex & "번 포트 송신에 실패하였습니다.(원인: " & ex.Message & ")")
            Return False
        End Try
    End Function
    '=============================================================================================================================================
    ' 데이터 수신 이벤트
    '=============================================================================================================================================
    Private Sub DataReceived()

        ' Loops until PortStatus reports the socket gone. Each read blocks for at most the 3000 ms
        ' receive timeout.
        While True

            Dim lnIdx As Integer = 0
            Dim lsRes As String = String.Empty

            ' Read timeouts and the abort from PortClose are swallowed; any other exception is
            ' logged. Either way the loop tries again.
            Try

                ' This probe runs on the reader thread alongside callers of PortStatus and
                ' DataSend, and each call rewrites lbPortOpen.
                If PortStatus() Then
                    ' Declared inside the loop, so every read gets a fresh 255-byte buffer.
                    Dim lbBuf(254) As Byte
                    Dim lnLen As Integer

                    lsRes = String.Empty

                    ' Returns however many bytes have arrived, from 1 to 255, so a frame can span
                    ' several reads, with lsRXData carrying the partial frame. A graceful close
                    ' returns 0, the For loop does not run, and the next probe ends the loop.
                    lnLen = LanStream.Read(lbBuf, 0, lbBuf.Length)
                    LanStream.Flush()

                    For lnIdx = 0 To lnLen - 1

                        lsRes = Right("00" & Hex(lbBuf(lnIdx)), 2) & Space(1)
                        lsRXData &= lsRes

                        ' Uses the 02...03 framing whatever the PortIndex is.
                        Select Case Trim(lsRes)
                            Case "02"
                                ' A 02 discards earlier bytes, so 41 02 31 03 posts "02 31 03 ".
                                lsRXData = String.Empty
                                lsRXData &= lsRes

                            Case "03"
                                ' Invoke blocks this thread until DataEvent finishes on the UI
                                ' thread. lsRXData is left as is, so bytes after the 03 keep
                                ' appending until the next 02.
                                loTxtBox.Invoke(New DataReceiveDelegate(AddressOf DataEvent), lsRXData)
                        End Select

                    Next

                Else
                    ' The thread ends here; only a new PortOpen starts another reader.
                    Exit While
                End If

            Catch ex As IO.IOException
            Catch ex As ThreadAbortException
            Catch ex As Exception
                ' The failure is logged and the loop carries on, so a lasting fault such as a
                ' Nothing TxtBox is logged again for each frame.
                gf_Log_Keep(SectionName, "LAN포트 " & lnPortIndex & "번 수신에 실패하였습니다.(원인: " & ex.Message & ")")
            End Try
        End While
    End Sub
    '=============================================================================================================================================
    ' 데이터 수신 이벤트
    '=============================================================================================================================================
    Private Sub DataEvent(asRXData As String)

        ' Runs on the UI thread, reached through Invoke from the reader.
        gf_Log_Keep(SectionName, "LAN포트 " & lnPortIndex & "번 수신 : " & asRXData)

        ' The box shows only the latest frame.
        With loTxtBox
            .Clear()
            .Text = asRXData
        End With
    End Sub
End Class
