' Wraps one System.IO.Ports.SerialPort. Callers set the port name, baud rate and data bits through
' string properties, call PortOpen, send with DataWrite (text) or DataSend (bytes), and close with
' PortClose. Received bytes arrive on the serial event thread in DataReceived, which turns each
' byte into two hex digits and a space and collects them in the shared lsRXData buffer. When the
' end of a frame is seen, DataReceived hands the frame to DataEvent on the UI thread through the
' TextBox given in TxtBox. Framing depends on PortIndex: index 1 uses 02...03 markers, index 2
' uses 10 02...10 03 pairs, and any other index only collects bytes. Every outcome is written
' through gf_Log_Keep under the CLASS_COMPORT section.
Imports System.IO.Ports
Imports System.Windows.Forms
Imports IDEA_LPR.modSystem_Log

Public Class clsComPort

    ''' <summary>
    ''' Used with TextBox.BeginInvoke so that DataEvent runs on the UI thread rather than the serial
    ''' event thread.
    ''' </summary>
    Public Delegate Sub DataReceiveDelegate(asStr As String)

    '=============================================================================================================================================
    Dim SectionName As String = "CLASS_COMPORT"
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Dim ComPort As New SerialPort()

    ''' <summary>
    ''' Set True only after SerialPort.Open succeeds in PortOpen, and cleared by PortClose.
    ''' DataWrite and DataSend refuse to write while it is False.
    ''' </summary>
    Dim lbPortOpen As Boolean = False
    ''' <summary>
    ''' Nothing in this class sets this True. PortOpen and PortClose clear it, so it becomes True
    ''' only through the Alive setter.
    ''' </summary>
    Dim lbPortAlive As Boolean = False

    ''' <summary>
    ''' Selects the receive framing in DataReceived (1 or 2) and appears in every log line.
    ''' </summary>
    Dim lnPortIndex As Integer = 0
    Dim lsPortName As String = String.Empty
    ''' <summary>
    ''' Kept as strings and parsed in PortOpen. StopBits and Parity below are stored, but PortOpen
    ''' always applies one stop bit and no parity.
    ''' </summary>
    Dim lsBaudRate As String = String.Empty
    Dim lsDataBits As String = String.Empty
    Dim lsStopBits As String = String.Empty
    Dim lsParity As String = String.Empty

    ''' <summary>
    ''' Shared between the serial event thread, which appends to it, and callers using RXData. It
    ''' holds the frame being assembled, as hex text.
    ''' </summary>
    Dim lsRXData As String = String.Empty
    Dim lsTXData As String = String.Empty

    ''' <summary>
    ''' Must be set, with its window handle created, before data arrives, because DataReceived
    ''' marshals frames through it and DataEvent writes into it.
    ''' </summary>
    Dim loTxtBox As TextBox

    '=============================================================================================================================================
    Public Sub New()
        lbPortOpen = False
        lbPortAlive = False

        lnPortIndex = 0
        lsPortName = String.Empty
        lsBaudRate = String.Empty
        lsDataBits = String.Empty
        lsStopBits = String.Empty
        lsParity = String.Empty

        lsRXData = String.Empty
        lsTXData = String.Empty
    End Sub
    '=============================================================================================================================================
    Public Property Status() As Boolean
        Get
            Return lbPortOpen
        End Get
        Set(ByVal Value As Boolean)
            ' Setting this changes only the flag; the serial port is neither opened nor closed.
            ' DataWrite and DataSend still go by it.
            lbPortOpen = Value
        End Set
    End Property
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public Property Alive() As Boolean
        Get
            Return lbPortAlive
        End Get
        Set(ByVal Value As Boolean)
            ' The only place in this class that can make the alive flag True.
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
    Public Property PortName() As String
        Get
            Return lsPortName
        End Get
        Set(ByVal Value As String)
            lsPortName = Value
        End Set
    End Property
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public Property BaudRate() As String
        Get
            Return lsBaudRate
        End Get
        Set(ByVal Value As String)
            ' Must be numeric text. PortOpen rejects an empty value, and Integer.Parse throws on
            ' anything non-numeric, which PortOpen's catch turns into False.
            lsBaudRate = Value
        End Set
    End Property
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public Property DataBits() As String
        Get
            Return lsDataBits
        End Get
        Set(ByVal Value As String)
            ' An empty value falls back to 8 in PortOpen. Any other value must parse as an integer
            ' that SerialPort accepts.
            lsDataBits = Value
        End Set
    End Property
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public Property StopBits() As String
        Get
            Return lsStopBits
        End Get
        Set(ByVal Value As String)
            lsStopBits = Value
        End Set
    End Property
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public Property Parity() As String
        Get
            Return lsParity
        End Get
        Set(ByVal Value As String)
            lsParity = Value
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
            ' The receive thread may overwrite or append to this at any time, so a value set here
            ' can be replaced as soon as the next byte arrives.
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
            ' DataSend replaces this with the hex text of the last array it sent. DataWrite leaves
            ' it unchanged.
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
    ' 포트 연결 시작
    '=============================================================================================================================================
    Function PortOpen() As Boolean
        '포트명 미설정
        If Mid$(lsPortName, 1, 3) <> "COM" Then
            ' Names must start with upper-case "COM", e.g. "COM3". A name like "com3", or an empty
            ' name, fails here before any port access.
            Return False
        End If

        '포트 속도 미설정
        If lsBaudRate.Length < 1 Then
            Return False
        End If

        Try
            With ComPort
                ' SerialPort refuses a PortName change while open, so reopening closes the current
                ' connection before the new settings are applied.
                If lbPortOpen Then
                    .Close()
                    lbPortOpen = False
                End If

                .PortName = lsPortName
                ' IIf yields an Object that is converted to String for Integer.Parse. A value such
                ' as "115200" parses, while "fast" throws into the catch.
                .BaudRate = Integer.Parse(IIf(Len(lsBaudRate) > 0, lsBaudRate, 9600))
                .DataBits = Integer.Parse(IIf(Len(lsDataBits) > 0, lsDataBits, 8))
                ' The StopBits and Parity properties are not consulted, so these two settings are
                ' fixed.
                .StopBits = System.IO.Ports.StopBits.One
                .Parity = System.IO.Ports.Parity.None
                .ReadBufferSize = 1024
                .WriteBufferSize = 1024
                ' Reads and writes that cannot finish within 500 ms throw TimeoutException. In
                ' DataWrite and DataSend that lands in their catch, and they return False.
                .ReadTimeout = 500
                .WriteTimeout = 500

                .Open()

                ' Set only after Open returns, so a failed Open leaves the flag False.
                lbPortOpen = True
                lbPortAlive = False

            End With

            '-------------------------------------------------------------------------------------------------------------------------------------
            RemoveHandler ComPort.DataReceived, AddressOf DataReceived
            ' Removing the handler first keeps exactly one subscription, so a second PortOpen on
            ' the same object does not make DataReceived run twice per event.
            AddHandler ComPort.DataReceived, AddressOf DataReceived
            '-------------------------------------------------------------------------------------------------------------------------------------

            gf_Log_Keep(SectionName, "COM포트 " & lnPortIndex & "번 연결에 성공하였습니다.")

            Return True
        Catch ex As Exception
            ' Any failure, from an unparseable number to a missing or busy port, ends here with
            ' False and a log entry.
            gf_Log_Keep(SectionName, "COM포트 " & lnPortIndex & "번 연결에 실패하였습니다.(원인: " & ex.Message & ")")
            Return False
        End Try
    End Function
    '---------------------------------------------------------------------------------------------------------------------------------------------
    ' 포트 연결 끊기면
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Function PortClose() As Boolean
        Try
            With ComPort
                ' When the flag is already False nothing is closed, yet the method still logs
                ' success and returns True.
                If lbPortOpen Then
                    .Close()
                    lbPortOpen = False
                    lbPortAlive = False
                End If

            End With

            gf_Log_Keep(SectionName, "COM포트 " & lnPortIndex & "번 끊기에 성공하였습니다.")

            Return True
        Catch ex As Exception
            gf_Log_Keep(SectionName, "COM포트 " & lnPortIndex & "번 끊기에 실패하였습니다.(원인: " & ex.Message & ")")
            Return False
        End Try
    End Function

    '=============================================================================================================================================
    ' 포트 열림 여부 체크
    '=============================================================================================================================================
    Function PortStatus() As Boolean
        Try
            ' Reports the flag only and does not query the SerialPort, so a link lost after
            ' opening is not seen here.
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
            ' Returns False unless the Alive setter has set the flag since the last open or close.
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
    ' X485중계 함수
    ' 입력값 : asText = 송신값 문자열
    ' 리턴값 : True=성공, False=실패
    '=============================================================================================================================================
    Function DataWrite(asText As String) As Boolean
        Dim lbBuf() As Byte
        Try
            ' Checked against the flag rather than ComPort.IsOpen, so a Status value set by hand
            ' decides whether a write is attempted.
            If lbPortOpen Then
                ' The bytes come from Encoding.Default, so characters outside ASCII can encode
                ' differently depending on the runtime and machine settings.
                lbBuf = System.Text.Encoding.Default.GetBytes(asText)
                ComPort.Write(lbBuf, 0, lbBuf.Count)

                ' Logs the original text rather than a hex dump.
                gf_Log_Keep(SectionName, "COM포트 " & lnPortIndex & "번 문자 송신 : " & asText)

                Return True
            Else

                gf_Log_Keep(SectionName, "COM포트 " & lnPortIndex & "번 문자 송신에 실패하였습니다.")

                Return False
            End If
        Catch ex As Exception
            gf_Log_Keep(SectionName, "COM포트 " & lnPortIndex & "번 문자 송신에 실패하였습니다.(원인: " & ex.Message & ")")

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
            If lbPortOpen Then
                ' A Nothing array throws inside the Try, so the method returns False.
                ComPort.Write(abBuf, 0, abBuf.Count)

                lsTXData = String.Empty
                ' Each byte becomes two upper-case hex digits and a space, so bytes 2, 65, 255
                ' give "02 41 FF ". An empty array leaves TXData empty because UBound is -1.
                For lnIdx = 0 To UBound(abBuf)

                    ' Hex of 10 is "A"; prefixing "00" and keeping the right two characters yields
                    ' "0A".
                    lsTXData &= Right("00" & Hex(abBuf(lnIdx)), 2) & Space(1)
                Next

                gf_Log_Keep(SectionName, "COM포트 " & lnPortIndex & "번 송신 : " & lsTXData)

                Return True
            Else

                gf_Log_Keep(SectionName, "COM포트 " & lnPortIndex & "번 송신에 실패하였습니다.")

                Return False
            End If
        Catch ex As Exception
            gf_Log_Keep(SectionName, "COM포트 " & lnPortIndex & "번 송신에 실패하였습니다.(원인: " & ex.Message & ")")

            Return False
        End Try
    End Function
    '=============================================================================================================================================
    ' 데이터 수신 이벤트
    '=============================================================================================================================================
    Private Sub DataReceived(sender As Object, e As SerialDataReceivedEventArgs)
        ' Runs on a SerialPort worker thread, possibly with only part of a frame available, so
        ' frame state carries across calls in lsRXData.
        Dim lnLen As Integer = 0

        Dim lnIdx As Integer = 0

        Dim lsRes As String = String.Empty

        Try
            ' 수신된 버퍼에 들어있는 값들의 길이
            lnLen = ComPort.BytesToRead

            ' When BytesToRead is 0 this declares an empty array, Read asks for nothing, and the
            ' loop below does not run.
            Dim lbBuf(lnLen - 1) As Byte

            lsRes = String.Empty

            ' Reads only the count reported just before. Bytes arriving after that wait for the
            ' next event.
            ComPort.Read(lbBuf, 0, lnLen)

            For lnIdx = 0 To UBound(lbBuf)
                ' lsRes holds one byte at a time, so Trim(lsRes) below compares a single two-digit
                ' code.
                lsRes = Right("00" & Hex(lbBuf(lnIdx)), 2) & Space(1)
                ' The byte is appended before the marker check, so a closing 03 is already part of
                ' the frame that gets posted.
                lsRXData &= lsRes

                ' For any index other than 1 or 2, bytes stay in lsRXData and nothing is posted.
                Select Case lnPortIndex

                    'P485 PORT
                    Case 1
                        Select Case Trim(lsRes)
                            ' A start marker discards anything collected so far. After 41 02 31
                            ' 03, the posted text is "02 31 03 ".
                            Case "02"
                                lsRXData = String.Empty
                                lsRXData &= lsRes

                            Case "03"
                                ' Queues DataEvent on the UI thread without waiting for it, so a
                                ' PortClose on that thread cannot hang on this one.
                                ' lsRXData is not cleared, so bytes after the 03 keep appending
                                ' until the next 02. If loTxtBox is Nothing or has no handle, the
                                ' exception skips the rest of this chunk.
                                loTxtBox.BeginInvoke(New DataReceiveDelegate(AddressOf DataEvent), lsRXData)
                        End Select

                    'X485 PORT
                    Case 2
                        ' Checks the last two hex pairs of the buffer. Trace 10 02 31 10 03: at
                        ' the 02 the tail "10 02 " resets the buffer to "10 02 ", and at the final
                        ' 03 the tail "10 03 " posts "10 02 31 10 03 ".
                        Select Case Trim(Right(lsRXData, 6))
                            Case "10 02"
                                lsRXData = String.Empty
                                ' The 10 was appended before the reset, so it is written back here
                                ' to keep the pair together.
                                lsRXData &= "10 " & lsRes

                            Case "10 03"
                                ' Only a 10 directly followed by 03 ends the frame; a lone 03
                                ' inside the data does not.
                                loTxtBox.BeginInvoke(New DataReceiveDelegate(AddressOf DataEvent), lsRXData)
                        End Select

                End Select

            Next

        Catch ex As Exception

            ' An exception here drops the rest of the current chunk, but lsRXData keeps what had
            ' been appended so far.
            gf_Log_Keep(SectionName, "COM포트 " & lnPortIndex & "번 수신에 실패하였습니다.(원인: " & ex.Message & ")")

        End Try
    End Sub
    '=============================================================================================================================================
    ' 데이터 수신 이벤트
    '=============================================================================================================================================
    Private Sub DataEvent(asRXData As String)

        ' Runs on the UI thread via BeginInvoke.
        gf_Log_Keep(SectionName, "COM포트 " & lnPortIndex & "번 수신 : " & asRXData)


        ' Replaces the box contents with the latest frame only; earlier frames are not kept.
        With loTxtBox
            .Clear()
            .Text = asRXData
        End With
    End Sub
End Class
