<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests

    <Fact>
    Public Sub MainWindowOpensWithCheckAndUpdateOnly()
        ' With Disclaimer at "True", no disclaimer window opens, and Protect stays disabled until
        ' a Check finds missing lines.
        Dim form As Form1 = Form1Tests.OpenForm1("True")
        Try
            Assert.Equal("Ad Blocker V1.0", form.Text)
            Assert.True(form.Button2.Enabled)
            Assert.True(form.Button3.Enabled)
            Assert.False(form.Button1.Enabled)
        Finally
            ' This class has no Dispose, so the shared default Form1 must be closed here.
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DisclaimerShowsUntilAgreed()
        ' A disclaimer that isn't true makes the agreetouse form show. Agreeing saves Disclaimer
        ' as True and disposes the form.
        Dim form As Form1 = Form1Tests.OpenForm1("FALSE")
        Dim disclaimer As agreetouse = Global.AdBlocker.My.MyProject.Forms.agreetouse
        Try
            Assert.True(disclaimer.Visible)
            disclaimer.Button1.PerformClick()
            Assert.True(CBool(Form1Tests.Settings.Disclaimer))
            Assert.True(disclaimer.IsDisposed)
        Finally
            form.Close()
        End Try
    End Sub
End Class
