Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

''' <summary>
''' Opens frmTGCR on a picked round duct. Once a rectangular size and a duct type are applied, the
''' duct takes that type, width and height in one transaction.
''' </summary>
<TransactionAttribute(TransactionMode.Manual)>
Public Class TGCR
    Implements IExternalCommand

    ''' <summary>
    ''' Returns Failed only when the pick gives no reference or an element that is not a duct;
    ''' closing the dialog without applying still returns Succeeded and leaves the model as it was.
    ''' </summary>
    Public Function Execute(ByVal commandData As Autodesk.Revit.UI.ExternalCommandData, ByRef message As String, ByVal elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements IExternalCommand.Execute
        Dim uiDoc As UIDocument = commandData.Application.ActiveUIDocument
        Dim rvtDoc As Document = uiDoc.Document

        Dim rvtRef As Reference = kerSelectEntity(uiDoc, "Sélectionner une gaine circulaire")
        If rvtRef Is Nothing Then Return Result.Failed

        Dim rvtElt As Element = rvtDoc.GetElement(rvtRef)
        ' Any Mechanical.Duct passes this test, rectangular ones included.
        If Not TypeOf rvtElt Is Mechanical.Duct Then
            TaskDialog.Show("Dalrerel", "Il faut sélectionner une gaine circulaire")
            Return Result.Failed
        End If

        'Initialisation de la Form
        frmTGCR.txtDiametre.Text = kerReadParameterDouble(rvtElt, "Diamètre", 304.8)
        ' The loop below reads the count and the names that this call leaves in intListFamilyName
        ' and strListFamilyName, so this call has to run first.
        ListFamilyType(rvtDoc, GetType(Mechanical.DuctType))
        ' frmTGCR outlives each run, so the previous run's types are cleared before the list is
        ' filled again.
        frmTGCR.cbListType.Items.Clear()
        For i As Integer = 0 To intListFamilyName - 1
            frmTGCR.cbListType.Items.Add(strListFamilyName(i))
        Next
        ' Reset before showing: only a True left by the dialog means there is a choice to apply.
        frmTGCR.Tag = False
        frmTGCR.ShowDialog()

        If frmTGCR.Tag = True Then
            Dim rvtT As New Transaction(rvtDoc, "TGCR")

            rvtT.Start()
            rvtElt.ChangeTypeId(FindFamilyType(rvtDoc, GetType(Mechanical.DuctType), "Gaine rectangulaire", frmTGCR.cbListType.Text).Id)
            ' SelectedIndex indexes both size arrays in list order; with the tests' 250 mm duct,
            ' index 1 gives 350 x 200.
            kerWriteParameterDouble(rvtElt, "Largeur", dblLargeurTGCR(frmTGCR.lbGAINES.SelectedIndex), True)
            kerWriteParameterDouble(rvtElt, "Hauteur", dblHauteurTGCR(frmTGCR.lbGAINES.SelectedIndex), True)
            rvtT.Commit()
        End If

        Return Result.Succeeded
    End Function

End Class
