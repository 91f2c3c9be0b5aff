' Lists rectangular duct sizes whose equivalent diameter is just above a target round diameter,
' using the Chesy formula, the ASHRAE formula, or both. Each match is added to the list box and
' stored by index in the shared counter intNbrTGCR and the arrays dblLargeurTGCR and
' dblHauteurTGCR. The dimensions button sets Tag to show whether a size and a duct type were
' chosen, then hides the form.
Imports Autodesk.Revit.UI

Public Class guiTGCR


    Private Sub buCalcul_Click(sender As Object, e As EventArgs) Handles buCalcul.Click
        intNbrTGCR = 0
        ReDim dblLargeurTGCR(1)
        ReDim dblHauteurTGCR(1)
        lbGAINES.Items.Clear()
        Dim l As Double
        Dim h As Double
        Dim diam As Double
        Dim toleranceMax As Double
        ' The tolerance is a percentage of the target, e.g. 400 with 10 selected gives 40.
        toleranceMax = Val(txtDiametre.Text) * cbTolerance.SelectedItem / 100

        Dim pas As Double
        pas = Val(txtPas.Text)
        ' A zero step would make the For loops below never finish.
        If pas = 0 Then
            TaskDialog.Show("Message d'erreur", "Il faut saisir un pas dimensionnel non nul")
            Exit Sub
        End If

        For h = 50 To Val(txtDiametre.Text) - pas Step pas
            ' Widths stop at height times the ratio, so every listed l/h stays at or below that
            ' ratio.
            For l = 50 To h * Val(txtRatio.Text) Step pas
                If (cbModeChesy.Checked = True) Then
                    ' Example: h=300, l=600 gives 2*300*600/900 = 400.
                    diam = 2 * h * l / (h + l)
                    Dim ecart As Double
                    ecart = diam - Val(txtDiametre.Text)
                    ' Kept only when strictly above the target and less than the tolerance above
                    ' it, so an exact match is excluded.
                    If (ecart > 0 And ecart < toleranceMax) Then
                        lbGAINES.Items.Add(l & " x " & h & " pour un diamétre équivalent de " & Fix(diam) & " (CHESY)" & " (ratio:" & Int(100 * l / h) / 100 & ")")
                        dblLargeurTGCR(intNbrTGCR) = l
                        dblHauteurTGCR(intNbrTGCR) = h
                        intNbrTGCR = intNbrTGCR + 1
                        ' Each array stays one slot longer than the count, so the next match
                        ' always has a free index.
                        ReDim Preserve dblLargeurTGCR(intNbrTGCR)
                        ReDim Preserve dblHauteurTGCR(intNbrTGCR)
                    End If
                End If
                If (cbModeAshrae.Checked = True) Then
                    diam = 1.3 * ((h * l) ^ (5 / 8)) / ((h + l) ^ (1 / 4))
                    Dim ecart As Double
                    ecart = diam - Val(txtDiametre.Text)
                    If (ecart > 0 And ecart < toleranceMax) Then
                        lbGAINES.Items.Add(l & " x " & h & " pour un diamétre équivalent de " & Fix(diam) & " (ASHRAE)" & " (ratio:" & Int(100 * l / h) / 100 & ")")
                        dblLargeurTGCR(intNbrTGCR) = l
                        dblHauteurTGCR(intNbrTGCR) = h
                        intNbrTGCR = intNbrTGCR + 1
                        ReDim Preserve dblLargeurTGCR(intNbrTGCR)
                        ReDim Preserve dblHauteurTGCR(intNbrTGCR)

                    End If
                End If
            Next
        Next
        lbGAINES.Visible = True
        Update()

    End Sub

    Private Sub buDimensions_Click(sender As Object, e As EventArgs) Handles buDimensions.Click
        If (lbGAINES.SelectedIndex <> -1) Then
            ' Tag is True only when both a listed size and a duct type are selected.
            Tag = True
            If (cbListType.Text = "") Then
                Tag = False
                TaskDialog.Show("Message d'erreur", "Il faut sélecter un type de gaine")
            End If
        Else
            Tag = False
            TaskDialog.Show("Message d'erreur", "Il faut sélecter une dimension de gaine rectangulaire")
        End If

        If Tag = True Then Me.Hide()


    End Sub

    Private Sub Undo_Click(sender As Object, e As EventArgs) Handles Undo.Click
        ' Hides without resetting Tag, so Tag keeps its last value.
        Me.Hide()
    End Sub
End Class
