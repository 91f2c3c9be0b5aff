''' <summary>
''' Clicking OK hides this window instead of closing it, so the same instance can be shown again.
''' </summary>
Public Class guiMSG

    Private Sub butOK_Click(sender As Object, e As EventArgs) Handles butOK.Click
        Me.Hide()
    End Sub

End Class
