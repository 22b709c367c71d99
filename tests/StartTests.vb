<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests

    'The main window as the program makes it: the default instance of Form1, shown.
    Friend Shared Function OpenForm1() As Form1
        Dim form As Form1 = Global.AdBlocker.My.MyProject.Forms.Form1
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    <Fact>
    Public Sub MainWindowOpensWithCheckAndUpdateOnly()
        Global.AdBlocker.My.MySettings.Default.Disclaimer = "True"
        Dim form As Form1 = OpenForm1()
        Try
            Assert.Equal("Ad Blocker V1.0", form.Text)
            Assert.True(form.Button2.Enabled)
            Assert.True(form.Button3.Enabled)
            Assert.False(form.Button1.Enabled)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DisclaimerShowsUntilAgreed()
        Global.AdBlocker.My.MySettings.Default.Disclaimer = "FALSE"
        Dim form As Form1 = OpenForm1()
        Dim disclaimer As agreetouse = Global.AdBlocker.My.MyProject.Forms.agreetouse
        Try
            Assert.True(disclaimer.Visible)
            disclaimer.Button1.PerformClick()
            Assert.True(CBool(Global.AdBlocker.My.MySettings.Default.Disclaimer))
            Assert.True(disclaimer.IsDisposed)
        Finally
            form.Close()
        End Try
    End Sub
End Class
