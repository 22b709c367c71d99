Imports System.IO

Public Class CheckProtectTests
    Implements IDisposable

    'Where the program's "\drivers\etc\hosts" lies under Mono with MONO_IOMAP=all.
    Private Const HostsFile As String = "/drivers/etc/hosts"
    Private ReadOnly savedHosts As String
    Private ReadOnly form As Form1

    Public Sub New()
        Dim settings As Global.AdBlocker.My.MySettings = Global.AdBlocker.My.MySettings.Default
        settings.Disclaimer = "True"
        settings.DB_HASH = CStr(settings.Properties("DB_HASH").DefaultValue)
        Directory.CreateDirectory(Path.GetDirectoryName(HostsFile))
        If File.Exists(HostsFile) Then
            File.SetAttributes(HostsFile, FileAttributes.Normal)
            savedHosts = File.ReadAllText(HostsFile)
        End If
        form = StartTests.OpenForm1()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
        If savedHosts Is Nothing Then File.Delete(HostsFile) Else File.WriteAllText(HostsFile, savedHosts)
    End Sub

    'Answers the message box that the next click opens, from within its modal loop.
    Friend Shared Sub AnswerMessageBox(ByVal answer As DialogResult)
        Dim timer As New Timer With {.Interval = 300}
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   Application.OpenForms(Application.OpenForms.Count - 1).DialogResult = answer
                               End Sub
        timer.Start()
    End Sub

    <Fact>
    Public Sub CheckListsMissingLinesAndProtectWritesThem()
        Dim database As String() = File.ReadAllLines(Path.Combine(Application.StartupPath, "block_db.txt"))
        File.WriteAllLines(HostsFile, {"# comment", database(0), "#" + database(1), database(2)})
        File.SetAttributes(HostsFile, FileAttributes.ReadOnly)

        form.Button2.PerformClick()
        Assert.Contains("MD5: OK", form.ListBox3.Items.Cast(Of String))
        Assert.Equal(database.Where(Function(l, i) i <> 0 AndAlso i <> 2), form.ListBox4.Items.Cast(Of String))
        Assert.True(form.Button1.Enabled)

        form.Button1.PerformClick()
        Assert.Contains("Protected completed", form.ListBox3.Items.Cast(Of String))
        Assert.False(File.GetAttributes(HostsFile).HasFlag(FileAttributes.ReadOnly))
        Assert.Equal({"# comment", database(0), "#" + database(1), database(2)}.Concat(form.ListBox4.Items.Cast(Of String)), File.ReadAllLines(HostsFile))

        form.Button2.PerformClick()
        Assert.Contains("Found 0 missing from your protection", form.ListBox3.Items.Cast(Of String))
        Assert.False(form.Button1.Enabled)
    End Sub

    <Fact>
    Public Sub CheckStopsWhenTheDatabaseFailsItsMd5AndIsNotWanted()
        File.WriteAllText(HostsFile, "")
        Global.AdBlocker.My.MySettings.Default.DB_HASH = "0"
        AnswerMessageBox(DialogResult.No)
        form.Button2.PerformClick()
        Assert.Contains("MD5: FAILED", form.ListBox3.Items.Cast(Of String))
        Assert.Empty(form.ListBox1.Items)
        Assert.True(form.Button2.Enabled)
    End Sub

    <Fact>
    Public Sub CheckSaysNoHostFileFound()
        File.Delete(HostsFile)
        AnswerMessageBox(DialogResult.OK)
        form.Button2.PerformClick()
        Assert.DoesNotContain("Completed check of current system", form.ListBox3.Items.Cast(Of String))
        Assert.True(form.Button2.Enabled)
    End Sub
End Class
