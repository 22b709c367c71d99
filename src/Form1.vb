Imports System.IO
Imports System.Net

Public Class Form1
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim hostsfile As String = System.Environment.GetFolderPath(Environment.SpecialFolder.System) + "\drivers\etc\hosts"
        Button1.Enabled = False
        Dim attributes As FileAttributes
        attributes = File.GetAttributes(hostsfile)

        ' Setting the attributes to Normal replaces every attribute the hosts file had, not only
        ' ReadOnly, so that the append below can open it for writing.
        If (attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then

            File.SetAttributes(hostsfile, FileAttributes.Normal)
        End If
        ' The whole file is read first only to check how it ends, before it is reopened for
        ' appending.
        Dim hoststext As String = File.ReadAllText(hostsfile)
        Dim newhosts As New StreamWriter(hostsfile, True)
        ' If the existing text does not end in a line feed, a blank WriteLine finishes that last
        ' line, so the first new entry starts on its own line instead of being joined to it.
        If hoststext.Length >= 1 AndAlso Not hoststext.EndsWith(vbLf) Then
            newhosts.WriteLine()
        End If
        ' The maximum is Count - 1 because the loop below sets Value to the index t, which runs
        ' from 0 to Count - 1.
        ProgressBar1.Maximum = ListBox4.Items.Count - 1
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0
        For t As Integer = 0 To ListBox4.Items.Count - 1
            ' Empty entries are skipped, so the progress bar only advances on lines that are
            ' actually written.
            If ListBox4.Items.Item(t).ToString().Length >= 1 Then
                newhosts.WriteLine(ListBox4.Items.Item(t))
                ProgressBar1.Value = t
            End If
        Next
        ListBox3.Items.Add("Protected completed")
        ' Nothing is guaranteed to be on disk until Close flushes the writer, even though the
        ' status line above already reports completion.
        newhosts.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Button2.Enabled = False
        ' All four lists are cleared because ListBox4, the list Button1 writes out, is rebuilt
        ' from scratch by this check.
        ListBox1.Items.Clear()
        ListBox2.Items.Clear()
        ListBox3.Items.Clear()
        ListBox4.Items.Clear()
        Label1.Text = "Loading Database, Please wait..."
        ListBox3.Items.Add("Loading Database, Please wait...")
        Dim loadfile As String = Application.StartupPath + "\block_db.txt"
        Label1.Text = "Checking Datbase.... please wait..."
        'START HASH CHECK


        Dim fs As New FileStream(loadfile, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)
        Dim md5 As New System.Security.Cryptography.MD5CryptoServiceProvider()
        md5.ComputeHash(fs)
        fs.Close()
        ' Hash is read only after ComputeHash has consumed the whole stream.
        Dim myresult As Byte() = md5.Hash
        Dim hashvalue As New System.Text.StringBuilder()

        Dim bt As Byte
        For Each bt In myresult
            ' X1 gives at least one hex digit, so the byte 0x0A becomes "A" and 0xAB becomes "AB";
            ' the stored DB_HASH must be in the same uppercase form to compare equal.
            hashvalue.Append(String.Format("{0:X1}", bt))
        Next
        ListBox3.Items.Add("MD5: " + hashvalue.ToString)
        ' The string comparison is exact and case-sensitive.
        If hashvalue.ToString() = My.Settings.DB_HASH Then
            ListBox3.Items.Add("MD5: OK")
        Else
            ListBox3.Items.Add("MD5: FAILED")
            Dim tresult As MsgBoxResult
            tresult = MsgBox("MD5 Check failed, use anyway?", MsgBoxStyle.YesNo)
            ' Declining the prompt stops before anything is loaded, and Button2 is re-enabled so
            ' the check can be run again.
            If tresult = MsgBoxResult.No Then
                Button2.Enabled = True
                Return
            End If
        End If

        'END HASH CHECK
        Dim sr As New StreamReader(loadfile)

        While sr.Peek <> -1
            ListBox1.Items.Add(sr.ReadLine())
        End While
        sr.Close()

        Label1.Text = "Database Loaded"
        ListBox3.Items.Add("Completed Database Loading")

        Dim line As String
        Dim hostsfile As String = System.Environment.GetFolderPath(Environment.SpecialFolder.System) + "\drivers\etc\hosts"
        ListBox3.Items.Add("Checking current block status")
        If File.Exists(hostsfile) Then
            Dim cursr As New StreamReader(hostsfile)
            While cursr.Peek <> -1
                line = cursr.ReadLine()

                If line.Length >= 1 Then
                    ' Lines whose first character is '#' are treated as comments, and empty lines
                    ' are dropped before this test. All other lines are kept exactly as read.
                    If line.Chars(0) = "#" Then
                    Else
                        ListBox2.Items.Add(line)
                    End If


                End If
            End While
            cursr.Close()
        Else
            ' At this point ListBox1 already holds the database, but ListBox4 stays empty and
            ' Button1 is left as it was.
            MsgBox("No Host File Found")
            Button2.Enabled = True
            Return
        End If
        ListBox3.Items.Add("Completed check of current system")
        ListBox3.Items.Add("Please wait....")

        ' Matching is by whole-line exact text. A database line that differs from a hosts line
        ' only in spacing or a trailing comment counts as missing.
        Dim matchList As List(Of String) = (From s1 As String In ListBox1.Items _
            Where Not ListBox2.Items.Contains(s1) _
            Select s1) _
            .ToList

        ListBox3.Items.Add("Found " + matchList.Count.ToString + " missing from your protection")
        ProgressBar1.Maximum = matchList.Count
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0
        For t As Integer = 0 To matchList.Count - 1
            ListBox4.Items.Add(matchList(t))
            ProgressBar1.Value = t
        Next
        ' Button1 is enabled only when there is something to append, which keeps Button1_Click
        ' away from an empty ListBox4.
        If matchList.Count >= 1 Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If


        Button2.Enabled = True
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim wc As New WebClient()
        ProgressBar1.Value = 0
        ProgressBar1.Maximum = 7
        ProgressBar1.Value = 1
        Dim ver As String
        ListBox3.Items.Clear()
        Label1.Text = "Checking for new version.."
        ListBox3.Items.Add("Checking for new version...")
        Try
            ' All three downloads go through the same WebClient. Any failure only logs a message
            ' and returns, leaving the progress bar where it stopped.
            ver = wc.DownloadString(My.Settings.DB_Version)
        Catch ex As Exception
            ListBox3.Items.Add("ERROR: Cant find remote data, please try later!")
            Return
        End Try
        ProgressBar1.Value = 2
        Dim NewVer As String = ver.Trim()
        ListBox3.Items.Add("This version:   " + My.Settings.Version.Trim())
        ListBox3.Items.Add("Latest version: " + NewVer)
        Dim newdb As String = Application.StartupPath + "\block_db.new"
        Dim cdb As String = Application.StartupPath + "\block_db.txt"
        ' An update is attempted only when the trimmed remote version differs from the stored one.
        ' Matching versions skip straight to "Update complete".
        If NewVer <> My.Settings.Version.Trim Then


            Dim remotedb As String
            Dim remotemd5 As String

            Try
                remotemd5 = wc.DownloadString(My.Settings.DB_MD5)
                ProgressBar1.Value = 3
                remotedb = wc.DownloadString(My.Settings.DB_URL)
                ProgressBar1.Value = 4
                ' The download is written to block_db.new first, so its hash can be checked before
                ' block_db.txt is touched.
                Dim sw As StreamWriter = New StreamWriter(newdb, False)
                ' Add some text to the file.
                sw.Write(remotedb)
                sw.Close()
            Catch ex As Exception
                ListBox3.Items.Add("ERROR: Cant find remote data, please try later!")
                Return
            End Try
            Dim fsupdate As New FileStream(newdb, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)
            Dim md5update As New System.Security.Cryptography.MD5CryptoServiceProvider()
            md5update.ComputeHash(fsupdate)
            fsupdate.Close()
            Dim resultupdate As Byte() = md5update.Hash


            Dim hashvalueupdate As New System.Text.StringBuilder()

            Dim upbt As Byte
            For Each upbt In resultupdate
                ' The same X1 formatting as in Button2_Click is used, so the hash saved below
                ' matches what that check computes.
                hashvalueupdate.Append(String.Format("{0:X1}", upbt))
            Next
            ProgressBar1.Value = 5
            ListBox3.Items.Add("Remote Check: " + remotemd5 + " ")
            ' remotemd5 is compared as downloaded, without trimming. It must equal the computed
            ' string exactly, including case.
            If remotemd5 = hashvalueupdate.ToString() Then
                ' The settings are saved before the database file is written. DB_HASH is saved as
                ' the downloaded value, which here equals the hash of the new content.
                My.Settings.DB_HASH = remotemd5
                My.Settings.Version = NewVer
                My.Settings.Save()
                ' Write the file.
                Dim swfinal As StreamWriter = New StreamWriter(cdb, False)
                swfinal.Write(remotedb)
                swfinal.Close()


            Else
                ' On a mismatch, block_db.txt and the settings keep their old values, and the
                ' downloaded copy stays in block_db.new.
                ListBox3.Items.Add("Remote Check: FAIL")
                ListBox3.Items.Add("Remote Check: " + hashvalueupdate.ToString.Trim)
            End If
            ProgressBar1.Value = 6
        End If
        ListBox3.Items.Add("Update complete")
        ProgressBar1.Value = 7
        ' Value is set to 7 and then immediately reset to 0, so the bar ends empty.
        ProgressBar1.Value = 0
    End Sub

    Private Sub Form1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles MyBase.Scroll

    End Sub

    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The agreetouse form is shown on every start until the Disclaimer setting converts to
        ' True.
        If Not CBool(My.Settings.Disclaimer) Then
            agreetouse.Show()
            agreetouse.BringToFront()

        End If
    End Sub
End Class
