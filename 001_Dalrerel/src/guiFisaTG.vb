''' <summary>
''' Dialog that records a plan position and an elevation position from radio-button Tags; validate
''' hides it with its Tag set to True, and cancel only hides it.
''' </summary>
Public Class guiFisaTG

    ' The checked radio buttons give the positions that FisaTG writes when the dialog closes.
    Private Sub rbPlan_CheckedChanged(sender As Object, e As EventArgs) Handles rbPlan1.CheckedChanged, rbPlan2.CheckedChanged, rbPlan3.CheckedChanged, rbPlan4.CheckedChanged, rbPlan5.CheckedChanged
        ' Both the unchecked and the newly checked button raise this event, so only the checked
        ' one updates the value.
        If sender.Checked Then posPlan = sender.Tag
    End Sub

    Private Sub rbElevation_CheckedChanged(sender As Object, e As EventArgs) Handles rbElevation1.CheckedChanged, rbElevation2.CheckedChanged, rbElevation3.CheckedChanged, rbElevation4.CheckedChanged, rbElevation5.CheckedChanged
        If sender.Checked Then PosElevation = sender.Tag
    End Sub

    Private Sub buValider_Click(sender As Object, e As EventArgs) Handles buValider.Click
        Tag = True
        Me.Hide()
    End Sub

    Private Sub buAnnuler_Click(sender As Object, e As EventArgs) Handles buAnnuler.Click
        Me.Hide()
    End Sub
End Class
