' Runs a Revit external command that lets the user pick one family instance, checks that its type
' carries an application code starting with FTG, and edits the instance's dimension and offset
' parameters through the frmFisaTG dialog. Execute drives the flow in a fixed order: pick,
' validate, fill the form from the element's parameters, show it modally, then write values back
' inside one transaction only when the form's Tag is True. Characters 5 and 6 of the code give a
' Mode string (CC, RR or RC) that chooses round or rectangular connectors. The same Mode decides
' both how the form is set up and which sizes are written back. Every parameter is looked up by
' name through kerGetParameter, and lengths are converted between Revit internal feet and the
' millimetres shown in the form.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection

''' <summary>
''' Manual mode means Revit opens no transaction for the command, so Execute must start and commit
''' its own before any parameter Set call, as it does in step 4.
''' </summary>
<TransactionAttribute(TransactionMode.Manual)>
Public Class FisaTG
    Implements IExternalCommand
    ''' <summary>
    ''' Set at the start of each Execute call, together with rvtDoc, from the running UI
    ''' application.
    ''' </summary>
    Private rvtApp As Application
    ''' <summary>
    ''' Document of the active UI document; the picked reference and the element's type are resolved
    ''' in it, and the write transaction is opened on it.
    ''' </summary>
    Private rvtDoc As Document

    ''' <summary>
    ''' Returns Failed when the pick, the FamilyInstance check or the code check fails, or when
    ''' setting up or showing the form throws. Otherwise it returns Succeeded, even when single
    ''' parameter reads or writes fail, because those only show a message.
    ''' </summary>
    Public Function Execute(ByVal commandData As Autodesk.Revit.UI.ExternalCommandData, ByRef message As String, ByVal elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements IExternalCommand.Execute
        Dim uiApp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        rvtApp = uiApp.Application
        rvtDoc = uiDoc.Document
        Dim rvtRef As Reference
        Dim rvtElt As Element
        Dim rvtEltTypeId As ElementId
        Dim rvtEltType As ElementType
        Dim valDouble As Double
        Dim Modele As String
        Dim Mode As String

        Try
            ' PickObject throws when the user cancels the selection, for example with Escape, so a
            ' cancel ends here with Failed just like any other selection error.
            rvtRef = uiDoc.Selection.PickObject(ObjectType.Element, "Sélectionner une piéce de transformation")
        Catch ex As Exception
            TaskDialog.Show("Dalrerel", "Erreur lors de la sélection")
            Return Result.Failed
        End Try

        ' The element's type is fetched as well because the application code is read from the
        ' type, while the dimension, offset and position parameters are read from and written to
        ' the instance.
        rvtElt = rvtDoc.GetElement(rvtRef)
        rvtEltTypeId = rvtElt.GetTypeId
        rvtEltType = rvtDoc.GetElement(rvtEltTypeId)

        '1-Verification de la selection
        If rvtElt.GetType.Name <> "FamilyInstance" Then
            ' The test compares the runtime class name, so any picked element that is not a
            ' FamilyInstance is rejected here through a modal message form, disposed once closed,
            ' before any parameter is touched.
            Dim frmMsg As New guiMSG
            frmMsg.PictureBox1.Image = My.Resources.MSG1
            frmMsg.TextBox1.Text = "Il faut sélectionner la transformation" & vbCrLf _
                & "(l'entité sélectionnée n'est pas une famille externe)"
            frmMsg.ShowDialog()
            frmMsg.Dispose()
            Return Result.Failed
        End If

        '2-Lecture du code d'application
        Try
            ' If the type has no parameter of this name, kerGetParameter returns Nothing and
            ' AsString throws, which lands in the Catch and ends the command with Failed.
            Modele = kerGetParameter(rvtEltType, "ADDIN.Code").AsString
        Catch ex As Exception
            TaskDialog.Show("Dalrerel", "L'entité sélectionnée ne contient pas de code d'application")
            Return Result.Failed
        End Try

        'Verification du code FTG
        If Left(Modele, 3) <> "FTG" Then
            ' Only codes whose first three characters are FTG get past this point; for example a
            ' code FTG_RC passes, and its characters 5 and 6 then give the mode RC.
            TaskDialog.Show("Dalrerel", "L'entité sélectionnée ne contient le code d'application requis")
            Return Result.Failed
        End If

        '3-Parametrage et affichage de la form
        Try
            'Initialisation de la Form
            frmFisaTG.Tag = False
            ' The form's Tag was just cleared to False so that only the dialog can mark it True
            ' for step 4. The connector group tags record each section shape for the form: 0
            ' before the mode is known, then 1 for circular and 2 for rectangular, set per case
            ' below.
            frmFisaTG.gpConnecteur1.Tag = 0
            frmFisaTG.gpConnecteur2.Tag = 0
            frmFisaTG.txtDecalage1.Text = "0"
            frmFisaTG.txtDecalage2.Text = "0"
            frmFisaTG.Text = "Gestion Gaine Excentrique - " & appVersion

            'Lecture du mode de Transformation
            '[CC, RC, RR]
            Mode = Mid(Modele, 5, 2)
            ' Mode holds characters 5 and 6 of the code; with a code FTG_CC it is CC. Each
            ' recognised case shows only the boxes and labels matching its connector shapes and
            ' fills them.
            Select Case Mode
                Case "CC"
                    'Transformation Circulaire Circulaire
                    frmFisaTG.lblPrompt.Text = "Transformation Circulaire Circulaire"
                    frmFisaTG.gpConnecteur1.Tag = 1
                    frmFisaTG.gpConnecteur2.Tag = 1

                    ' A round connector shows only its diameter box and a rectangular one only
                    ' width and height; the label lines below follow the same pattern.
                    frmFisaTG.txtDiametreConnecteur1.Visible = True
                    frmFisaTG.txtLargeurConnecteur1.Visible = False
                    frmFisaTG.txtHauteurConnecteur1.Visible = False
                    frmFisaTG.txtDiametreConnecteur2.Visible = True
                    frmFisaTG.txtLargeurConnecteur2.Visible = False
                    frmFisaTG.txtHauteurConnecteur2.Visible = False

                    frmFisaTG.lbDiametreConnecteur1.Visible = True
                    frmFisaTG.lbLargeurConnecteur1.Visible = False
                    frmFisaTG.lbHauteurConnecteur1.Visible = False
                    frmFisaTG.lbDiametreConnecteur2.Visible = True
                    frmFisaTG.lbLargeurConnecteur2.Visible = False
                    frmFisaTG.lbHauteurConnecteur2.Visible = False

                    'Lecture du parametre DIAMETRE1 et affectation dans la textbox
                    Try
                        ' AsDouble gives a length in Revit internal feet, and multiplying by 304.8
                        ' gives millimetres for the form, so 0.5 ft appears as 152.4.
                        valDouble = kerGetParameter(rvtElt, "Gaine.Diametre.Connecteur1").AsDouble * 304.8
                    Catch ex As Exception
                        TaskDialog.Show("Dalrerel", "Erreur lors de la lecture du paramétre DIAMETRE 1" & vbCr & ex.Message)
                    End Try
                    frmFisaTG.txtDiametreConnecteur1.Text = valDouble

                    'Lecture du parametre DIAMETRE2 et affectation dans la textbox
                    Try
                        valDouble = kerGetParameter(rvtElt, "Gaine.Diametre.Connecteur2").AsDouble * 304.8
                    Catch ex As Exception
                        TaskDialog.Show("Dalrerel", "Erreur lors de la lecture du paramétre DIAMETRE 2" & vbCr & ex.Message)
                    End Try
                    frmFisaTG.txtDiametreConnecteur2.Text = valDouble

                ' Rectangular on both sides: four values are read, width and height for each
                ' connector, each in its own Try so that one missing parameter does not stop the
                ' others.
                Case "RR"
                    'Transformation Rectangulaire Rectangulaire
                    frmFisaTG.lblPrompt.Text = "Transformation Rectangulaire Rectangulaire"
                    frmFisaTG.gpConnecteur1.Tag = 2
                    frmFisaTG.gpConnecteur2.Tag = 2

                    frmFisaTG.txtDiametreConnecteur1.Visible = False
                    frmFisaTG.txtLargeurConnecteur1.Visible = True
                    frmFisaTG.txtHauteurConnecteur1.Visible = True
                    frmFisaTG.txtDiametreConnecteur2.Visible = False
                    frmFisaTG.txtLargeurConnecteur2.Visible = True
                    frmFisaTG.txtHauteurConnecteur2.Visible = True

                    frmFisaTG.lbDiametreConnecteur1.Visible = False
                    frmFisaTG.lbLargeurConnecteur1.Visible = True
                    frmFisaTG.lbHauteurConnecteur1.Visible = True
                    frmFisaTG.lbDiametreConnecteur2.Visible = False
                    frmFisaTG.lbLargeurConnecteur2.Visible = True
                    frmFisaTG.lbHauteurConnecteur2.Visible = True

                    'Lecture du parametre LARGEUR1 et affectation dans la textbox
                    Try
                        valDouble = kerGetParameter(rvtElt, "Gaine.Largeur.Connecteur1").AsDouble * 304.8
                    Catch ex As Exception
                        TaskDialog.Show("Dalrerel", "Erreur lors de la lecture du paramétre LARGEUR 1" & vbCr & ex.Message)
                    End Try
                    frmFisaTG.txtLargeurConnecteur1.Text = valDouble

                    'Lecture du parametre LARGEUR2 et affectation dans la textbox
                    Try
                        valDouble = kerGetParameter(rvtElt, "Gaine.Largeur.Connecteur2").AsDouble * 304.8
                    Catch ex As Exception
                        TaskDialog.Show("Dalrerel", "Erreur lors de la lecture du paramétre LARGEUR 2" & vbCr & ex.Message)
                    End Try
                    frmFisaTG.txtLargeurConnecteur2.Text = valDouble

                    'Lecture du parametre HAUTEUR1 et affectation dans la textbox
                    Try
                        valDouble = kerGetParameter(rvtElt, "Gaine.Hauteur.Connecteur1").AsDouble * 304.8
                    Catch ex As Exception
                        TaskDialog.Show("Dalrerel", "Erreur lors de la lecture du paramétre HAUTEUR 1" & vbCr & ex.Message)
                    End Try
                    frmFisaTG.txtHauteurConnecteur1.Text = valDouble

                    'Lecture du parametre HAUTEUR2 et affectation dans la textbox
                    Try
                        valDouble = kerGetParameter(rvtElt, "Gaine.Hauteur.Connecteur2").AsDouble * 304.8
                    Catch ex As Exception
                        TaskDialog.Show("Dalrerel", "Erreur lors de la lecture du paramétre HAUTEUR 2" & vbCr & ex.Message)
                    End Try
                    frmFisaTG.txtHauteurConnecteur2.Text = valDouble

                ' Mixed case: connector 1 is rectangular and connector 2 circular, so the tags are
                ' 2 and 1, and only width 1, height 1 and diameter 2 are read.
                Case "RC"
                    'Transformation Rectangualire Circulaire
                    frmFisaTG.lblPrompt.Text = "Transformation Rectangulaire Circulaire"
                    frmFisaTG.gpConnecteur1.Tag = 2
                    frmFisaTG.gpConnecteur2.Tag = 1

                    frmFisaTG.txtDiametreConnecteur1.Visible = False
                    frmFisaTG.txtLargeurConnecteur1.Visible = True
                    frmFisaTG.txtHauteurConnecteur1.Visible = True
                    frmFisaTG.txtDiametreConnecteur2.Visible = True
                    frmFisaTG.txtLargeurConnecteur2.Visible = False
                    frmFisaTG.txtHauteurConnecteur2.Visible = False

                    frmFisaTG.lbDiametreConnecteur1.Visible = False
                    frmFisaTG.lbLargeurConnecteur1.Visible = True
                    frmFisaTG.lbHauteurConnecteur1.Visible = True
                    frmFisaTG.lbDiametreConnecteur2.Visible = True
                    frmFisaTG.lbLargeurConnecteur2.Visible = False
                    frmFisaTG.lbHauteurConnecteur2.Visible = False

                    'Lecture du parametre LARGEUR1 et affectation dans la textbox
                    Try
                        valDouble = kerGetParameter(rvtElt, "Gaine.Largeur.Connecteur1").AsDouble * 304.8
                    Catch ex As Exception
                        TaskDialog.Show("Dalrerel", "Erreur lors de la lecture du paramétre LARGEUR 1" & vbCr & ex.Message)
                    End Try
                    frmFisaTG.txtLargeurConnecteur1.Text = valDouble

                    'Lecture du parametre HAUTEUR1 et affectation dans la textbox
                    Try
                        valDouble = kerGetParameter(rvtElt, "Gaine.Hauteur.Connecteur1").AsDouble * 304.8
                    Catch ex As Exception
                        TaskDialog.Show("Dalrerel", "Erreur lors de la lecture du paramétre HAUTEUR 1" & vbCr & ex.Message)
                    End Try
                    frmFisaTG.txtHauteurConnecteur1.Text = valDouble

                    'Lecture du parametre DIAMETRE2 et affectation dans la textbox
                    Try
                        valDouble = kerGetParameter(rvtElt, "Gaine.Diametre.Connecteur2").AsDouble * 304.8
                    Catch ex As Exception
                        TaskDialog.Show("Dalrerel", "Erreur lors de la lecture du paramétre DIAMETRE 2" & vbCr & ex.Message)
                    End Try
                    frmFisaTG.txtDiametreConnecteur2.Text = valDouble

                ' An unrecognised mode only changes the prompt; box visibility and contents are
                ' left as they are, and the dialog is still shown with the shared values below.
                Case Else
                    'Transformation Non Reconnue
                    frmFisaTG.lblPrompt.Text = "Transformation Non Reconnue : " & Mode

            End Select

            'Affectation des Parametres dans les textbox
            'Lecture du parametre DECALAGE PLAN et affectation dans la textbox
            Try
                ' The offset, reference, symbol and length values below are read whatever the
                ' mode, with the same feet to millimetres scaling.
                valDouble = kerGetParameter(rvtElt, "Decalage Plan.Distance").AsDouble * 304.8
            Catch ex As Exception
                TaskDialog.Show("Dalrerel", "Erreur lors de la lecture du paramétre DECALAGE PLAN" & vbCr & ex.Message)
            End Try
            frmFisaTG.txtDecalagePlan.Text = valDouble

            'Lecture du parametre DECALAGE ELEVATION et affectation dans la textbox
            Try
                valDouble = kerGetParameter(rvtElt, "Decalage Elevation.Distance").AsDouble * 304.8
            Catch ex As Exception
                TaskDialog.Show("Dalrerel", "Erreur lors de la lecture du paramétre DECALAGE ELEVATION" & vbCr & ex.Message)
            End Try
            frmFisaTG.txtDecalageElevation.Text = valDouble

            'Lecture du parametre REFERENCE PLAN et affectation dans la textbox
            Try
                ' The reference values are only displayed; step 4 does not write them back.
                valDouble = kerGetParameter(rvtElt, "Reference Plan.Distance").AsDouble * 304.8
            Catch ex As Exception
                TaskDialog.Show("Dalrerel", "Erreur lors de la lecture du paramétre REFERENCE PLAN" & vbCr & ex.Message)
            End Try
            frmFisaTG.txtReferencePlan.Text = valDouble

            'Lecture du parametre REFERENCE ELEVATION et affectation dans la textbox
            Try
                valDouble = kerGetParameter(rvtElt, "Reference Elevation.Distance").AsDouble * 304.8
            Catch ex As Exception
                TaskDialog.Show("Dalrerel", "Erreur lors de la lecture du paramétre REFERENCE ELEVATION" & vbCr & ex.Message)
            End Try
            frmFisaTG.txtReferenceElevation.Text = valDouble

            'Lecture du parametre SYMBOLE PLAN et affectation dans la textbox
            Try
                valDouble = kerGetParameter(rvtElt, "Symbole Sens.Decalage Plan").AsDouble * 304.8
            Catch ex As Exception
                TaskDialog.Show("Dalrerel", "Erreur lors de la lecture du paramétre SYMBOLE PLAN" & vbCr & ex.Message)
            End Try
            frmFisaTG.txtSymbolePlan.Text = valDouble

            'Lecture du parametre LONGUEUR et affectation dans la textbox
            Try
                valDouble = kerGetParameter(rvtElt, "Gaine.Transformation.Longueur").AsDouble * 304.8
            Catch ex As Exception
                TaskDialog.Show("Dalrerel", "Erreur lors de la lecture du paramétre LONGUEUR" & vbCr & ex.Message)
            End Try
            frmFisaTG.txtLongueur1.Text = valDouble

            'Lecture du parametre POSITION PLAN et affectation dans les boutons radio
            Try
                ' Positions are integer parameters, so no unit scaling applies; posPlan is also
                ' the variable step 4 writes back.
                posPlan = kerGetParameter(rvtElt, "ADDIN.Position.Plan").AsInteger
            Catch ex As Exception
                TaskDialog.Show("Dalrerel", "Erreur lors de la lecture du paramétre POSITION PLAN" & vbCr & ex.Message)
            End Try
            ' Values 1 to 5 check the matching plan radio button; any other value checks none of
            ' them.
            Select Case posPlan
                Case 1
                    frmFisaTG.rbPlan1.Checked = True
                Case 2
                    frmFisaTG.rbPlan2.Checked = True
                Case 3
                    frmFisaTG.rbPlan3.Checked = True
                Case 4
                    frmFisaTG.rbPlan4.Checked = True
                Case 5
                    frmFisaTG.rbPlan5.Checked = True
            End Select

            'Lecture du parametre POSITION ELEVATION et affectation dans les boutons radio
            Try
                ' Same handling as the plan position: values 1 to 5 select an elevation button,
                ' and PosElevation is the variable written back in step 4.
                PosElevation = kerGetParameter(rvtElt, "ADDIN.Position.Elevation").AsInteger
            Catch ex As Exception
                TaskDialog.Show("Dalrerel", "Erreur lors de la lecture du paramétre POSITION ELEVATION" & vbCr & ex.Message)
            End Try
            Select Case PosElevation
                Case 1
                    frmFisaTG.rbElevation1.Checked = True
                Case 2
                    frmFisaTG.rbElevation2.Checked = True
                Case 3
                    frmFisaTG.rbElevation3.Checked = True
                Case 4
                    frmFisaTG.rbElevation4.Checked = True
                Case 5
                    frmFisaTG.rbElevation5.Checked = True
            End Select

            'Affichage de la boite de dialogue
            frmFisaTG.ShowDialog()

        Catch ex As Exception
            ' Leaving here skips step 4, so an exception while filling or showing the form writes
            ' nothing to the model.
            TaskDialog.Show("Dalrerel", "Erreur lors de l'affichage de la boite de dialogue" & vbCr & ex.Message)
            Return Result.Failed
        End Try

        '4-Traitement des données
        If frmFisaTG.Tag = True Then
            ' Only a dialog that left its Tag True gets this far. One named transaction wraps
            ' every Set below, so the edits form a single undo step in Revit.
            Dim rvtT As New Transaction(rvtDoc, "TG")

            rvtT.Start()
            ' Only connector 2 sizes are written back: the diameter for CC and RC, width and
            ' height for RR. Connector 1 sizes are shown in the form but not written.
            Select Case Mode
                Case "CC"
                    'Transformation Circulaire Circulaire

                    'Ecriture du parametre DIAMETRE2 a partir de la textbox
                    Try
                        valDouble = Convert.ToDouble(frmFisaTG.txtDiametreConnecteur2.Text) / 304.8
                        kerGetParameter(rvtElt, "Gaine.Diametre.Connecteur2").Set(valDouble)
                    Catch ex As Exception
                        TaskDialog.Show("Dalrerel", "Erreur lors de l'écriture du paramétre DIAMETRE 2" & vbCr & ex.Message)
                    End Try

                Case "RC"
                    'Transformation Rectangulaire Circulaire
                    'Ecriture du parametre DIAMETRE2 a partir de la textbox
                    Try
                        valDouble = Convert.ToDouble(frmFisaTG.txtDiametreConnecteur2.Text) / 304.8
                        kerGetParameter(rvtElt, "Gaine.Diametre.Connecteur2").Set(valDouble)
                    Catch ex As Exception
                        TaskDialog.Show("Dalrerel", "Erreur lors de l'écriture du paramétre DIAMETRE 2" & vbCr & ex.Message)
                    End Try

                Case "RR"
                    'Transformation Rectangulaire Rectangulaire
                    'Ecriture du parametre LARGEUR2 a partir de la textbox
                    Try
                        valDouble = Convert.ToDouble(frmFisaTG.txtLargeurConnecteur2.Text) / 304.8
                        kerGetParameter(rvtElt, "Gaine.Largeur.Connecteur2").Set(valDouble)
                    Catch ex As Exception
                        TaskDialog.Show("Dalrerel", "Erreur lors de l'écriture du paramétre LARGEUR 2" & vbCr & ex.Message)
                    End Try

                    'Ecriture du parametre HAUTEUR2 a partir de la textbox
                    Try
                        valDouble = Convert.ToDouble(frmFisaTG.txtHauteurConnecteur2.Text) / 304.8
                        kerGetParameter(rvtElt, "Gaine.Hauteur.Connecteur2").Set(valDouble)
                    Catch ex As Exception
                        TaskDialog.Show("Dalrerel", "Erreur lors de l'écriture du paramétre Hauteur 2" & vbCr & ex.Message)
                    End Try

                Case Else
                    ' Reached when Mode is not CC, RC or RR; after the message, the shared offset,
                    ' symbol, length and position writes below still run.
                    TaskDialog.Show("Dalrerel", "Erreur sur modeTransformation")
            End Select

            'Ecriture du parametre DECALAGE PLAN a partir de la textbox
            ' Each conversion and Set is guarded on its own. A box that is not a number or a failed
            ' write only shows a message, and the other writes are still committed.
            Try
                valDouble = Convert.ToDouble(frmFisaTG.txtDecalagePlan.Text) / 304.8
                kerGetParameter(rvtElt, "Decalage Plan.Distance").Set(valDouble)
            Catch ex As Exception
                TaskDialog.Show("Dalrerel", "Erreur lors de l'écriture du paramétre DECALAGE PLAN" & vbCr & ex.Message)
            End Try

            'Ecriture du parametre DECALAGE ELEVATION a partir de la textbox
            Try
                valDouble = Convert.ToDouble(frmFisaTG.txtDecalageElevation.Text) / 304.8
                kerGetParameter(rvtElt, "Decalage Elevation.Distance").Set(valDouble)
            Catch ex As Exception
                TaskDialog.Show("Dalrerel", "Erreur lors de l'écriture du paramétre DECALAGE ELEVATION" & vbCr & ex.Message)
            End Try

            'Ecriture du parametre SYMBOLE DE SENS a partir de la textbox
            Try
                ' The symbol value goes through the same millimetre to feet scaling as the
                ' lengths.
                valDouble = Convert.ToDouble(frmFisaTG.txtSymbolePlan.Text) / 304.8
                kerGetParameter(rvtElt, "Symbole Sens.Decalage Plan").Set(valDouble)
            Catch ex As Exception
                TaskDialog.Show("Dalrerel", "Erreur lors de l'écriture du paramétre SYMBOLE PLAN" & vbCr & ex.Message)
            End Try

            'Ecriture du parametre LONGUEUR a partit de la textbox
            Try
                valDouble = Convert.ToDouble(frmFisaTG.txtLongueur1.Text) / 304.8
                kerGetParameter(rvtElt, "Gaine.Transformation.Longueur").Set(valDouble)
            Catch ex As Exception
                TaskDialog.Show("Dalrerel", "Erreur lors de l'écriture du paramétre Longueur" & vbCr & ex.Message)
            End Try

            'Ecriture du parametre POSITION PLAN à partir de la fisa
            Try
                ' The Integer is written without conversion, using posPlan as it stands after the
                ' dialog has closed.
                kerGetParameter(rvtElt, "ADDIN.Position.Plan").Set(posPlan)
            Catch ex As Exception
                TaskDialog.Show("Dalrerel", "Erreur lors de l'écriture du paramétre POSITION PLAN" & vbCr & ex.Message)
            End Try

            'Ecriture du parametre POSITION ELEVATION à partir de la fisa
            Try
                ' Written from PosElevation in the same way, with no unit conversion.
                kerGetParameter(rvtElt, "ADDIN.Position.Elevation").Set(PosElevation)
            Catch ex As Exception
                TaskDialog.Show("Dalrerel", "Erreur lors de l'écriture du paramétre POSITION ELEVATION" & vbCr & ex.Message)
            End Try

            ' Commit makes every Set that succeeded permanent, whatever the outcome of the other
            ' guarded writes.
            rvtT.Commit()
        End If

        ' Succeeded is also returned when the form's Tag is not True, in which case no transaction
        ' was opened and nothing was written.
        Return Result.Succeeded
    End Function

    'Fonction de lecture de valeur de parametre
    Public Function kerGetParameter(ByVal elt As Element, ByVal name As String) As Parameter
        'Récupération dees parametres par filtrage du nom
        Dim prms As IList(Of Parameter) = elt.GetParameters(name)
        ' GetParameters returns every parameter of the passed element with exactly this name. With
        ' several matches the first in the list is used. With none, Nothing is returned, so the
        ' caller's AsString, AsDouble, AsInteger or Set throws into its own Catch.
        If (prms.Count > 0) Then
            Return prms.First()
        Else
            Return Nothing
        End If
    End Function

End Class
