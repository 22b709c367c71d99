''' <summary>
''' Records agreement to the disclaimer: the first button saves Disclaimer as True and closes the
''' form, and the second quits the application.
''' </summary>
Public Class agreetouse

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        My.Settings.Disclaimer = True
        My.Settings.Save()
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Application.Exit()
    End Sub
End Class
