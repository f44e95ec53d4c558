''' <summary>J22, confirmed: runs last, as it ends the program.</summary>
<Collection("Exit")>
Public Class ExitTests

    <Fact>
    Public Sub Exit_Confirmed_ReleasesEverythingAndCloses()
        Dim loMain As frmMain = AppHost.Main
        ' BeginInvoke queues the close and returns at once, so the test thread is free to wait for
        ' the confirmation dialog and then click OK the same way.
        loMain.BeginInvoke(New Action(Sub() loMain.Close()))
        Assert.True(AppHost.WaitFor(Function() Application.OpenForms.OfType(Of frmSystemExit)().Any(Function(f) f.Visible)))
        loMain.BeginInvoke(New Action(Sub() Application.OpenForms.OfType(Of frmSystemExit)().First().cmdOK.PerformClick()))

        Dim loWatch As Stopwatch = Stopwatch.StartNew()
        ' The test waits up to 10 s for the form to be disposed. It then expects the log line and
        ' empty slots in ComPort(1) and LanPort(1).
        While Not loMain.IsDisposed AndAlso loWatch.Elapsed.TotalSeconds < 10
            Thread.Sleep(100)
        End While
        Assert.True(loMain.IsDisposed)
        Assert.Contains("시스템 닫기에 성공하였습니다.", AppHost.LogText())
        Assert.Null(ComPort(1))
        Assert.Null(LanPort(1))
    End Sub

End Class
