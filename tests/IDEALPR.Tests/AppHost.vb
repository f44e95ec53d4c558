Imports System.Text
Imports Xunit.Abstractions
Imports Xunit.Sdk

''' <summary>
''' Starts the program once, through its own entry point (My.Application), on one background UI
''' thread, with the test's own peers on 127.0.0.1 written into the INI beside the exe. Steps run
''' on that thread through frmMain.Invoke.
''' </summary>
Public NotInheritable Class AppHost

    ''' <summary>
    ''' BaseDirectory is the test output folder, where Start reads and rewrites IDEALPR.ini and
    ''' where the log folder is read. Camera is the folder under it that tests drop frames into.
    ''' </summary>
    Public Shared ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Public Shared ReadOnly Camera As String = Path.Combine(Folder, "Camera")

    ''' <summary>
    ''' These peers are created once in Start and shared by every test class. Tests clear them and
    ''' inspect the frames they recorded between steps.
    ''' </summary>
    Public Shared Host1 As Peer
    Public Shared Host2 As Peer
    Public Shared Lio As Peer
    Public Shared Com1 As Peer
    Public Shared Com2 As Peer

    ''' <summary>
    ''' This stays Nothing until Start sees the main form running. The Main getter starts the
    ''' program on first use, so the first test to touch Main, Run, WaitFor or Sql pays for the one
    ''' start.
    ''' </summary>
    Private Shared loMain As frmMain

    Public Shared ReadOnly Property Main As frmMain
        Get
            If loMain Is Nothing Then Start()
            Return loMain
        End Get
    End Property

    ''' <summary>
    ''' The order matters here. The peers and the INI values are in place before the entry point
    ''' runs, so when the program reads its settings it finds ports 17001 to 17003 and the COM1.peer
    ''' and COM2.peer files.
    ''' </summary>
    Private Shared Sub Start()
        Directory.CreateDirectory(Camera)
        Host1 = New Peer(17001, Peer.Reply.Host)
        Host2 = New Peer(17002, Peer.Reply.Host)
        Lio = New Peer(17003, Peer.Reply.Letter)
        Com1 = Peer.Serial(Path.Combine(Folder, "COM1.peer"))
        Com2 = Peer.Serial(Path.Combine(Folder, "COM2.peer"))

        Dim lsIni As String = File.ReadAllText(Path.Combine(Folder, "IDEALPR.ini"), Encoding.UTF8)
        ' Each key is "SECTION|KEY" and is split on the bar before writing. For example,
        ' "LANPORT1|PORT" writes 17001 to key PORT in section LANPORT1. The gate, camera and
        ' engine values are fixed as well, so later assertions such as G_MC = '시험 입구' have known
        ' values.
        Dim loSet As New Dictionary(Of String, String) From {
            {"LANPORT1|PORT", "17001"}, {"LANPORT2|PORT", "17002"}, {"LANPORT3|PORT", "17003"},
            {"GATE|NAME", "시험 입구"}, {"GATE|MODE", "1"}, {"GATE|OPEN", "1"}, {"GATE|TYPE", "01"},
            {"CAMERA|GAINMODE", "1"}, {"ENGINE|RANGE", "0"}, {"ENGINE|MODE", "0"}}
        For Each loItem In loSet
            Dim lsKey() As String = loItem.Key.Split("|"c)
            modSystem_App.gf_Ini_Write(lsKey(0), lsKey(1), loItem.Value)
        Next

        ' The entry point gets an empty argument array on its own STA thread, which WinForms
        ' needs. IsBackground stops this thread from holding the test process open.
        Dim loThread As New Thread(Sub() GetType(frmMain).Assembly.EntryPoint.Invoke(Nothing, New Object() {New String() {}}))
        loThread.SetApartmentState(ApartmentState.STA)
        loThread.IsBackground = True
        loThread.Start()

        ' This polls every 200 ms for up to 60 s. The form counts as ready only when its handle
        ' exists and CheckTimer is enabled, checked on the UI thread. Until then loMain is reset,
        ' so the getter never hands out a half-started form.
        Dim loWatch As Stopwatch = Stopwatch.StartNew()
        Do
            Thread.Sleep(200)
            loMain = Application.OpenForms.OfType(Of frmMain)().FirstOrDefault()
            If loMain IsNot Nothing AndAlso loMain.IsHandleCreated AndAlso
               loMain.Invoke(Function() loMain.CheckTimer IsNot Nothing AndAlso loMain.CheckTimer.Enabled) Then Exit Do
            loMain = Nothing
        Loop While loWatch.Elapsed.TotalSeconds < 60
        If loMain Is Nothing Then Throw New TimeoutException("frmMain did not start")
    End Sub

    ''' <summary>Runs a step on the program's UI thread.</summary>
    Public Shared Function Run(Of T)(aoStep As Func(Of T)) As T
        ' Invoke blocks until the step has run on the UI thread and returns its result as Object,
        ' hence the CType.
        Return CType(Main.Invoke(aoStep), T)
    End Function

    Public Shared Sub Run(aoStep As Action)
        Main.Invoke(aoStep)
    End Sub

    ''' <summary>Waits (the UI thread runs meanwhile) until the condition, checked on the UI thread, holds.</summary>
    Public Shared Function WaitFor(aoCheck As Func(Of Boolean), Optional anSeconds As Integer = 10) As Boolean
        ' Each check runs through Run on the UI thread. The 100 ms sleeps leave that thread free
        ' for its timers, so the default 10 s gives about 100 checks before False.
        Dim loWatch As Stopwatch = Stopwatch.StartNew()
        Do
            If Run(aoCheck) Then Return True
            Thread.Sleep(100)
        Loop While loWatch.Elapsed.TotalSeconds < anSeconds
        Return False
    End Function

    Public Shared Function Sql(asQuery As String) As Object
        Return Run(Function()
                       ' The query uses the program's own DBConn on the UI thread, so it sees
                       ' exactly what the program wrote. ExecuteScalar gives the first column of
                       ' the first row, which is why counts are compared with 0L and 1L.
                       Using loCmd As New MySqlConnector.MySqlCommand(asQuery, modSystem_Database.DBConn)
                           Return loCmd.ExecuteScalar()
                       End Using
                   End Function)
    End Function

    Public Shared Function LogText() As String
        ' Today's log is named yyyyMMdd.log in the Log folder.
        Return File.ReadAllText(Path.Combine(Folder, "Log", Date.Now.ToString("yyyyMMdd") & ".log"))
    End Function

    ''' <summary>A frame of mid (128) or given grey, named so the plate engine reads asPlate.</summary>
    Public Shared Function Frame(asFolder As String, asPlate As String, Optional anGrey As Integer = 128) As String
        ' The plate follows an HHmmssfff prefix in the file name, which is where the plate engine
        ' reads it from. The png is written under a ".part" name and then moved, so a folder
        ' watcher never picks up a half-written file.
        Dim lsFile As String = Path.Combine(asFolder, Date.Now.ToString("HHmmssfff") & "_" & asPlate & ".png")
        Using loImage As New Bitmap(64, 48)
            Using loGraphic As Graphics = Graphics.FromImage(loImage)
                loGraphic.Clear(Color.FromArgb(anGrey, anGrey, anGrey))
            End Using
            loImage.Save(lsFile & ".part", Imaging.ImageFormat.Png)
        End Using
        File.Move(lsFile & ".part", lsFile)
        Return lsFile
    End Function

End Class

''' <summary>The app is one per run; the "Exit" collection closes it, so it runs last.</summary>
Public Class LastExitOrderer
    Implements ITestCollectionOrderer

    Public Function OrderTestCollections(aoCollections As IEnumerable(Of ITestCollection)) As IEnumerable(Of ITestCollection) Implements ITestCollectionOrderer.OrderTestCollections
        ' Collections whose name ends in "Exit" sort after all others (key 1 against 0), then by
        ' name. ExitTests therefore closes the shared program only after everything else has run.
        Return aoCollections.OrderBy(Function(c) If(c.DisplayName.EndsWith("Exit"), 1, 0)).ThenBy(Function(c) c.DisplayName)
    End Function
End Class
