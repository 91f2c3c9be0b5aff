' Gathers Revit type elements of a given class through a FilteredElementCollector. ListFamilyType
' resets and then fills the shared array strListFamilyName and its counter intListFamilyName with
' the names of elements whose family name is "Gaine rectangulaire". FindFamilyType returns the
' first element whose type name and family name both match exactly, optionally narrowed to one
' category.
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes

Module modKerFamily

    '- ListFamilyType
    '- Liste les noms des types d'une famille dans Revit
    '---------------------------------------------------------------------------
    '- 28-06-2018 : première version
    '               https://forums.autodesk.com/t5/revit-api-forum/unable-to-copy-pates-type-selection/m-p/8605216#M22817
    '---------------------------------------------------------------------------
    Public Sub ListFamilyType(ByVal rvtDoc As Document, ByVal targetType As Type)

        Dim type_name As String = ""

        intListFamilyName = 0
        ReDim strListFamilyName(1)

        Dim col As FilteredElementCollector = New FilteredElementCollector(rvtDoc)
        col.OfClass(targetType)

        For Each elem As Element In col

            Try
                ' When the element lacks this parameter the read throws, so the name is blanked
                ' and the element is skipped after a dialog.
                type_name = elem.Parameter(BuiltInParameter.SYMBOL_FAMILY_NAME_PARAM).AsString()
            Catch ex As Exception
                type_name = ""
                TaskDialog.Show("ListFamilyType", "Erreur lors de la lecture du paramétre de type" & vbCr & ex.Message)
            End Try

            If (type_name = "Gaine rectangulaire") Then

                strListFamilyName(intListFamilyName) = elem.Name
                intListFamilyName += 1
                ' Growing after each add keeps the upper bound equal to the count, so an empty
                ' slot always follows the names: two matches fill slots 0 and 1 and leave slot 2
                ' empty.
                ReDim Preserve strListFamilyName(intListFamilyName)

            End If

        Next

    End Sub

    '---------------------------------------------------------------------------
    '- FindFamilyType
    '- Recherche un type de famille par son nom
    '---------------------------------------------------------------------------
    '- 28-06-2018 : première version
    '               https://forums.autodesk.com/t5/revit-api-forum/unable-to-copy-pates-type-selection/m-p/8605216#M22817
    '- 20-03-2020 : seulement égalité stricte
    '- 06-01-2021 : intégrer le paramétre de type de famille
    '---------------------------------------------------------------------------
    Public Function FindFamilyType(rvtDoc As Document, targetType As Type, targetFamilyName As String, targetTypeName As String, Optional targetCategory As BuiltInCategory = Nothing) As Element

        Dim coll As FilteredElementCollector = New FilteredElementCollector(rvtDoc).OfClass(targetType)

        ' An omitted category is the enum's zero value, so the category filter is added only when
        ' a nonzero category is passed.
        If Not targetCategory = Nothing Then
            coll.OfCategory(targetCategory)
        End If

        ' And evaluates both tests on each element, and both comparisons are case-sensitive exact
        ' equality.
        Dim query = From element In coll Where element.Name.Equals(targetTypeName) And element.Parameter(BuiltInParameter.SYMBOL_FAMILY_NAME_PARAM).AsString.Equals(targetFamilyName) Select element

        Dim elements As IList(Of Element) = query.ToList()

        ' Returns the first match in collector order, or Nothing when none matches.
        If elements.Count > 0 Then
            Return elements(0)
        Else
            Return Nothing
        End If

    End Function

End Module
