'Opens the main window for a test, with the settings at their defaults, and puts back afterwards
'the hosts file and the block database that the test changes.
Public MustInherit Class Form1Tests
    Implements IDisposable

    'Where the program's "\drivers\etc\hosts" lies under Mono with MONO_IOMAP=all.
    Protected Const HostsFile As String = "/drivers/etc/hosts"
    Protected ReadOnly Database As String = Path.Combine(Application.StartupPath, "block_db.txt")
    Protected ReadOnly SavedDatabase As String = File.ReadAllText(Database)
    Private ReadOnly savedHosts As String
    Protected ReadOnly form As Form1

    Protected Sub New()
        Directory.CreateDirectory(Path.GetDirectoryName(HostsFile))
        If File.Exists(HostsFile) Then
            File.SetAttributes(HostsFile, FileAttributes.Normal)
            savedHosts = File.ReadAllText(HostsFile)
        End If
        form = OpenForm1("True")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
        If savedHosts Is Nothing Then File.Delete(HostsFile) Else File.WriteAllText(HostsFile, savedHosts)
        If File.ReadAllText(Database) <> SavedDatabase Then File.WriteAllText(Database, SavedDatabase)
    End Sub

    Friend Shared ReadOnly Property Settings As Global.AdBlocker.My.MySettings
        Get
            Return Global.AdBlocker.My.MySettings.Default
        End Get
    End Property

    'What the program has said in its status list.
    Protected Function Said() As IEnumerable(Of String)
        Return form.ListBox3.Items.Cast(Of String)()
    End Function

    'The main window as the program makes it: the default instance of Form1, shown.
    Friend Shared Function OpenForm1(ByVal disclaimer As String) As Form1
        For Each name As String In {"DB_HASH", "DB_URL", "DB_MD5", "Version", "DB_Version"}
            Settings(name) = Settings.Properties(name).DefaultValue
        Next
        Settings.Disclaimer = disclaimer
        Dim opened As Form1 = Global.AdBlocker.My.MyProject.Forms.Form1
        opened.Show()
        Application.DoEvents()
        Return opened
    End Function

    'Answers the message box that the next click opens, from within its modal loop.
    Protected Shared Sub AnswerMessageBox(ByVal answer As DialogResult)
        Dim timer As New Timer With {.Interval = 300}
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   Application.OpenForms(Application.OpenForms.Count - 1).DialogResult = answer
                               End Sub
        timer.Start()
    End Sub
End Class
