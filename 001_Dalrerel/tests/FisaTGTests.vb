Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Dalrerel

Public Class FisaTGTests

    <Fact>
    Public Sub CircularFitting_ShowsMillimetresAndWritesTheEditedValues()
        Dim document As Document = OpenModel()
        ' WhenShown has to be armed before RunCommand, because ShowDialog blocks; its timer then
        ' acts on the form from inside the dialog's message loop.
        WhenShown(Of guiFisaTG)(
            Sub(form)
                ' Lengths are stored in feet and shown in millimetres: 300 mm on screen is 300 /
                ' 304.8 ≈ 0.984 ft in the model.
                Assert.Equal(300, CDbl(form.txtDiametreConnecteur1.Text), 6)
                Assert.Equal(200, CDbl(form.txtDiametreConnecteur2.Text), 6)
                Assert.Equal(50, CDbl(form.txtDecalagePlan.Text), 6)
                ' The checked buttons follow the stored positions, 1 for plan and 2 for elevation.
                Assert.True(form.rbPlan1.Checked)
                Assert.True(form.rbElevation2.Checked)
                form.txtDiametreConnecteur2.Text = "250"
                form.txtDecalagePlan.Text = "100"
                ' Checking rbPlan3 sets the plan position to its Tag, 3, which is written back
                ' below; the elevation is left alone and stays 2.
                form.rbPlan3.Checked = True
                form.buValider.PerformClick()
            End Sub)

        Assert.Equal(Result.Succeeded, RunCommand(New FisaTG(), document, 101, ""))
        ' A failed assertion inside the dialog only hides the form; Rethrow raises it here so that
        ' the test fails.
        Rethrow()

        Assert.Equal(250 / 304.8, ValueOf(document, 101, "Gaine.Diametre.Connecteur2").AsDouble(), 9)
        Assert.Equal(100 / 304.8, ValueOf(document, 101, "Decalage Plan.Distance").AsDouble(), 9)
        Assert.Equal(3, ValueOf(document, 101, "ADDIN.Position.Plan").AsInteger())
        Assert.Equal(2, ValueOf(document, 101, "ADDIN.Position.Elevation").AsInteger())
    End Sub

    <Fact>
    Public Sub RectangularFitting_WritesWidthAndHeightOfConnector2()
        Dim document As Document = OpenModel()
        WhenShown(Of guiFisaTG)(
            Sub(form)
                ' On the rectangular fitting (102), the diameter box is hidden and connector 2
                ' takes a width and a height instead.
                Assert.False(form.txtDiametreConnecteur2.Visible)
                Assert.Equal(300, CDbl(form.txtLargeurConnecteur2.Text), 6)
                form.txtLargeurConnecteur2.Text = "350"
                form.txtHauteurConnecteur2.Text = "175"
                form.buValider.PerformClick()
            End Sub)

        Assert.Equal(Result.Succeeded, RunCommand(New FisaTG(), document, 102, ""))
        Rethrow()

        Assert.Equal(350 / 304.8, ValueOf(document, 102, "Gaine.Largeur.Connecteur2").AsDouble(), 9)
        Assert.Equal(175 / 304.8, ValueOf(document, 102, "Gaine.Hauteur.Connecteur2").AsDouble(), 9)
    End Sub

    <Fact>
    Public Sub EmptyBox_ShowsItsMessageAndWritesTheOtherValues()
        Dim document As Document = OpenModel()
        Dim output As String = ""
        WhenShown(Of guiFisaTG)(
            Sub(form)
                ' An empty box makes only its own write fail: the message names DECALAGE PLAN, the
                ' offset keeps its 50 mm, and the length is still written.
                form.txtDecalagePlan.Text = ""
                form.txtLongueur1.Text = "400"
                form.buValider.PerformClick()
            End Sub)

        Assert.Equal(Result.Succeeded, RunCommand(New FisaTG(), document, 101, output))
        Rethrow()

        Assert.Contains("Erreur lors de l'écriture du paramétre DECALAGE PLAN", output)
        Assert.Equal(50 / 304.8, ValueOf(document, 101, "Decalage Plan.Distance").AsDouble(), 9)
        ' 400 mm is stored as 400 / 304.8 ≈ 1.312 ft.
        Assert.Equal(400 / 304.8, ValueOf(document, 101, "Gaine.Transformation.Longueur").AsDouble(), 9)
    End Sub

    <Fact>
    Public Sub Cancel_WritesNothing()
        Dim document As Document = OpenModel()
        WhenShown(Of guiFisaTG)(
            Sub(form)
                form.txtDiametreConnecteur2.Text = "999"
                form.rbPlan5.Checked = True
                ' Cancel writes nothing, yet the command still reports Succeeded; element 103
                ' keeps 200 mm and plan position 3.
                form.buAnnuler.PerformClick()
            End Sub)

        Assert.Equal(Result.Succeeded, RunCommand(New FisaTG(), document, 103, ""))
        Rethrow()

        Assert.Equal(200 / 304.8, ValueOf(document, 103, "Gaine.Diametre.Connecteur2").AsDouble(), 9)
        Assert.Equal(3, ValueOf(document, 103, "ADDIN.Position.Plan").AsInteger())
    End Sub

    <Fact>
    Public Sub Wall_ShowsTheMessageFormAndFails()
        Dim shown As Boolean = False
        ' Picking a wall (201) shows the guiMSG form; OK closes it and the command fails.
        WhenShown(Of guiMSG)(
            Sub(form)
                shown = True
                form.butOK.PerformClick()
            End Sub)

        Assert.Equal(Result.Failed, RunCommand(New FisaTG(), OpenModel(), 201, ""))
        Rethrow()
        Assert.True(shown)
    End Sub

    ''' <summary>
    ''' Element 104 has no application code, 105 has a code other than the one required, and 0
    ''' selects nothing; each case fails with its own message.
    ''' </summary>
    <Theory>
    <InlineData(104, "ne contient pas de code d'application")>
    <InlineData(105, "ne contient le code d'application requis")>
    <InlineData(0, "Erreur lors de la sélection")>
    Public Sub WrongPick_FailsWithItsMessage(elementId As Integer, message As String)
        Dim output As String = ""

        Assert.Equal(Result.Failed, RunCommand(New FisaTG(), OpenModel(), elementId, output))

        Assert.Contains(message, output)
    End Sub

End Class
