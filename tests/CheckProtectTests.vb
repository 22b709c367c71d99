''' <summary>
''' Tests Check (Button2) and Protect (Button1) against the hosts file and block database, which
''' Form1Tests puts back after each test. The tests expect Check to verify the database's MD5, list
''' in ListBox4 the database lines the hosts file lacks, and enable Protect only when some are
''' missing. Protect should append them.
''' </summary>
Public Class CheckProtectTests
    Inherits Form1Tests

    <Fact>
    Public Sub CheckListsMissingLinesAndProtectWritesThem()
        Dim lines As String() = File.ReadAllLines(Database)
        Dim hosts As String() = {"# comment", lines(0), "#" + lines(1), lines(2)}
        File.WriteAllLines(HostsFile, hosts)
        File.SetAttributes(HostsFile, FileAttributes.ReadOnly)

        form.Button2.PerformClick()
        Assert.Contains("MD5: OK", Said())
        Assert.Equal(lines.Where(Function(l, i) i <> 0 AndAlso i <> 2), form.ListBox4.Items.Cast(Of String))
        Assert.True(form.Button1.Enabled)

        form.Button1.PerformClick()
        Assert.Contains("Protected completed", Said())
        ' The hosts file was made read-only above, so Protect has to clear that flag before it can
        ' write.
        Assert.False(File.GetAttributes(HostsFile).HasFlag(FileAttributes.ReadOnly))
        Assert.Equal(hosts.Concat(form.ListBox4.Items.Cast(Of String)), File.ReadAllLines(HostsFile))

        ' A second Check after Protect finds nothing missing, so Protect goes back to disabled.
        form.Button2.PerformClick()
        Assert.Contains("Found 0 missing from your protection", Said())
        Assert.False(form.Button1.Enabled)
    End Sub

    <Fact>
    Public Sub ProtectStartsOnANewLineAfterAHostsFileWithoutALineEnd()
        ' No trailing line end: the first database line must still land on its own line.
        File.WriteAllText(HostsFile, "127.0.0.1 localhost")
        form.Button2.PerformClick()
        form.Button1.PerformClick()
        Assert.Equal({"127.0.0.1 localhost"}.Concat(File.ReadAllLines(Database)), File.ReadAllLines(HostsFile))
    End Sub

    <Fact>
    Public Sub CheckStopsWhenTheDatabaseFailsItsMd5AndIsNotWanted()
        File.WriteAllText(HostsFile, "")
        ' This hash cannot match the database's MD5. Answering No should stop Check before it
        ' lists anything, and leave Check clickable.
        Settings.DB_HASH = "0"
        AnswerMessageBox(DialogResult.No)
        form.Button2.PerformClick()
        Assert.Contains("MD5: FAILED", Said())
        Assert.Empty(form.ListBox1.Items)
        Assert.True(form.Button2.Enabled)
    End Sub

    <Fact>
    Public Sub CheckSaysNoHostFileFound()
        File.Delete(HostsFile)
        ' OK dismisses the message box about the missing hosts file.
        AnswerMessageBox(DialogResult.OK)
        form.Button2.PerformClick()
        Assert.DoesNotContain("Completed check of current system", Said())
        Assert.True(form.Button2.Enabled)
        'The block list is closed again, so an Update can write it.
        File.WriteAllText(Database, SavedDatabase)
    End Sub
End Class
