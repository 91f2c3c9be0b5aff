''' <summary>
''' Dialog whose OK button only hides the form, leaving it loaded.
''' </summary>
Public Class guiSerialiZer

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click

        Me.Hide()

    End Sub
End Class
