Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection

Module modSelection

#Region "Selection d'éléments"

    ''' <summary>
    ''' Lets the user pick one element with kerMsg as the prompt; any exception, including a
    ''' cancelled pick, shows an error dialog and returns Nothing.
    ''' </summary>
    Public Function kerSelectEntity(ByVal kerUiDoc As UIDocument, ByVal kerMsg As String) As Reference
        ' Créer la selection d'un objet
        Try
            Return kerUiDoc.Selection.PickObject(ObjectType.Element, kerMsg)
        Catch ex As Exception
            TaskDialog.Show("Selection d'une entité", "Erreur lors de la sélection")
            Return Nothing ' Erreur lors de la sélection de l'entité
        End Try
    End Function

    ''' <summary>
    ''' Multi-element pick with the same error handling; callers must test for Nothing before
    ''' iterating the result.
    ''' </summary>
    Public Function kerSelectSet(ByVal kerUiDoc As UIDocument, ByVal kerMsg As String) As IList(Of Reference)
        ' Créer une selection d'objet
        Try
            Return kerUiDoc.Selection.PickObjects(ObjectType.Element, kerMsg)
        Catch ex As Exception
            TaskDialog.Show("Selection d'un jeu d'entité", "Erreur lors de la sélection")
            Return Nothing ' Erreur lors de la sélection de l'entité
        End Try
    End Function

    ''' <summary>
    ''' Collects every element of the document whose class matches kerType, e.g. GetType(Wall);
    ''' failures are logged and return Nothing.
    ''' </summary>
    Public Function kerSelectSetType(ByVal kerDoc As Document, ByVal kerType As Type) As IList(Of Element)
        ' Sélection de tous les objet d'Un type

        Try
            Dim allWallInstanceFilteredElementCollector As New FilteredElementCollector(kerDoc)

            ' filter the element instance by the given type
            allWallInstanceFilteredElementCollector.WherePasses(New ElementClassFilter(kerType))

            ' Retour 
            Return allWallInstanceFilteredElementCollector.ToElements
        Catch ex As Exception
            kerDebugMsg("Erreur lors de la sélection par type : " & ex.Message)
            Return Nothing
        End Try
    End Function

    Public Function kerSelectSetTypeofCategory(ByVal kerDoc As Document, ByVal kerCategory As BuiltInCategory) As IList(Of Element)
        ' Sélection de tous les objet d'Un type

        Try
            ' Restricts to FamilyInstance elements of one category, so family types in that
            ' category are left out.
            Dim allInstanceFilteredElementCollector As FilteredElementCollector = New FilteredElementCollector(kerDoc).OfClass(GetType(FamilyInstance))
            ' OfCategory adds its filter to the same collector, so the result does not need
            ' reassigning.
            allInstanceFilteredElementCollector.OfCategory(kerCategory)

            ' Retour 
            Return allInstanceFilteredElementCollector.ToElements
        Catch ex As Exception
            kerDebugMsg("Erreur lors de la sélection par type : " & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Shows a dialog listing the elements, one ElementToString entry each, under a header carrying
    ''' the count, e.g. header "Gaines" with three elements reads "Gaines(3)".
    ''' </summary>
    Public Sub ShowElementListSelect(ByVal elems As IEnumerable, _
        ByVal header As String)
        Dim msgdebug As String = vbCr & vbCr & " - Class - Category - Name (or Family: Type Name) - Id - " & vbCr
        Dim cpt As Integer = 0

        ' Each item is cast to Element, so a collection holding anything else throws here.
        For Each e As Element In elems
            cpt += 1
            msgdebug += ElementToString(e)
        Next
        msgdebug = header & "(" & cpt.ToString() & ")" & msgdebug


        TaskDialog.Show("Revit UI Lab", msgdebug)

    End Sub

#End Region

End Module
