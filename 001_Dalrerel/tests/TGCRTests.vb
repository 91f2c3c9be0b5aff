Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Dalrerel

Public Class TGCRTests

    ' 250 mm round, 5 % tolerance, 50 mm step, ratio 3: by hand, ASHRAE gives 400 x 150
    ' (1.3 (h l)^(5/8) / (h + l)^(1/4) = 260.1) and CHESY 350 x 200 (2 h l / (h + l) = 254.5).
    Private Sub Calculate(form As guiTGCR, pas As String, Optional diametre As String = "250")
        ' Every call uses a 5 % tolerance; only the step and the diameter vary between tests.
        form.txtDiametre.Text = diametre
        form.cbTolerance.SelectedItem = "5"
        form.txtPas.Text = pas
        form.buCalcul.PerformClick()
    End Sub

    Private Sub CalculateInDialog(pas As String, Optional diametre As String = "250")
        WhenShown(Of guiTGCR)(
            Sub(form)
                Calculate(form, pas, diametre)
                ' Undo is clicked so that ShowDialog returns, leaving the list as the calculation
                ' filled it.
                form.Undo.PerformClick()
            End Sub)
        ' The shared frmTGCR is shown without the command, so only the calculation runs and no
        ' model is touched.
        frmTGCR.ShowDialog()
        Rethrow()
    End Sub

    <Fact>
    Public Sub Calculation_ListsTheChesyAndAshraeSizes()
        ' frmTGCR keeps its items between tests, so they are cleared first.
        frmTGCR.lbGAINES.Items.Clear()
        CalculateInDialog("50")

        Dim sizes = frmTGCR.lbGAINES.Items.Cast(Of String)().ToList()
        Assert.Equal(2, sizes.Count)
        Assert.StartsWith("400 x 150 pour un diamétre équivalent de 260 (ASHRAE)", sizes(0))
        Assert.StartsWith("350 x 200 pour un diamétre équivalent de 254 (CHESY)", sizes(1))
        ' Only the first two entries of each size array are compared, index for index with the
        ' list: 0 is ASHRAE and 1 is CHESY.
        Assert.Equal({400.0, 350.0}, dblLargeurTGCR.Take(2))
        Assert.Equal({150.0, 200.0}, dblHauteurTGCR.Take(2))
    End Sub

    <Theory>
    <InlineData("0", "250", "Il faut saisir un pas dimensionnel non nul")>
    <InlineData("50", "", "")>
    Public Sub ZeroStepOrNoDiameter_GivesNoList(pas As String, diametre As String, message As String)
        Dim output As String = OutputOf(Sub() CalculateInDialog(pas, diametre))

        Assert.Contains(message, output)
        ' In both cases the list stays empty after the calculation.
        Assert.Empty(frmTGCR.lbGAINES.Items)
    End Sub

    <Fact>
    Public Sub FullRun_RefusesAnIncompleteChoiceThenChangesTheDuct()
        Dim document As Document = OpenModel()
        Dim output As String = ""
        WhenShown(Of guiTGCR)(
            Sub(form)
                ' The diameter box shows the size of duct 301 in millimetres, 250.
                Assert.Equal(250, CDbl(form.txtDiametre.Text), 6)
                Assert.Equal({"Standard", "Isolée"}, form.cbListType.Items.Cast(Of String)())
                Calculate(form, "50")
                ' The first click comes with no size selected and the second with an empty type:
                ' each shows its message and leaves the form open.
                form.buDimensions.PerformClick()
                Assert.True(form.Visible)
                form.lbGAINES.SelectedIndex = 1
                form.cbListType.Text = ""
                form.buDimensions.PerformClick()
                Assert.True(form.Visible)
                ' Item 1, Isolée, is the type whose id, 21, is checked below.
                form.cbListType.SelectedIndex = 1
                form.buDimensions.PerformClick()
            End Sub)

        Assert.Equal(Result.Succeeded, RunCommand(New TGCR(), document, 301, output))
        Rethrow()

        Assert.Contains("Il faut sélecter une dimension de gaine rectangulaire", output)
        Assert.Contains("Il faut sélecter un type de gaine", output)
        Dim duct As Element = document.GetElement(New ElementId(301))
        Assert.Equal(21, duct.GetTypeId().IntegerValue)
        ' Index 1 is the CHESY size, 350 x 200 mm, stored in feet.
        Assert.Equal(350 / 304.8, duct.Parameter("Largeur").AsDouble(), 9)
        Assert.Equal(200 / 304.8, duct.Parameter("Hauteur").AsDouble(), 9)
    End Sub

End Class
