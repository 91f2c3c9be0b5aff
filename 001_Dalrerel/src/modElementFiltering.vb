#Region "Imports"

Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

#End Region ' Imports
Module modElementFiltering

#Region "Fonctions de filtrage"

    Public Sub ListFamilyTypesbyType(kerDoc As Document)

        ' get all types of Wall (including basic walls)

        Dim allWallTypeFilteredElementCollector As New FilteredElementCollector(kerDoc)

        ' filter the element type as WallType
        allWallTypeFilteredElementCollector.WherePasses(New ElementClassFilter(GetType(WallType)))

        ' show elements list
        ShowElementList(allWallTypeFilteredElementCollector.ToElements, _
       "Wall Types (by Filter): ")

    End Sub

    Public Sub ListFamilyTypesbyCategory(kerDoc As Document)

        ' get all the door types (applies to any external Family or Form types)
        Dim allDoorTypeFilteredElementCollector As New FilteredElementCollector(kerDoc)

        ' filter element type by "Family Type" class in order to get the types from Families but not Revit internal api types such as door type
        allDoorTypeFilteredElementCollector.OfClass(GetType(FamilySymbol))

        ' filter element type by "Doors" category.
        allDoorTypeFilteredElementCollector.OfCategory(BuiltInCategory.OST_Doors)

        ' show result in a TaskDialog.
        ShowElementList(allDoorTypeFilteredElementCollector.ToElements, _
       "Door Types (by Filter): ")

    End Sub


    Public Sub ListInstancesbyType(kerDoc As Document)

        ' get all the instances of WallType type. applies to any external Family or Form types.  

        ShowElementList(New FilteredElementCollector(kerDoc).OfClass(GetType(Wall)).ToElements, _
       "Wall Instances: ")

    End Sub

    Public Sub ListInstancesbyCategory(kerDoc As Document)

        ' get all the doors instances (applies to any external Family or Form types)
        Dim allDoorInstAnceFilteredElementCollector As FilteredElementCollector = New FilteredElementCollector(kerDoc).OfClass(GetType(FamilyInstance))
        ' filter element instance by "Doors" category.

        allDoorInstAnceFilteredElementCollector.OfCategory(BuiltInCategory.OST_Doors)

        ' show result in a TaskDialog.
        ShowElementList(allDoorInstAnceFilteredElementCollector.ToElements, _
        "Door Instance: ")

    End Sub
    Public Sub ListInstanceDuct(kerDoc As Document)

        Dim allDuctInstAnceFilteredElementCollector As IList(Of Element) = New FilteredElementCollector(kerDoc).OfClass(GetType(Mechanical.Duct)).ToElements()


        ' show result in a TaskDialog.
        TaskDialog.Show("duct", allDuctInstAnceFilteredElementCollector.Count)
        For Each dut As Mechanical.Duct In allDuctInstAnceFilteredElementCollector
            ' Only a round duct has a diameter: reading it on a rectangular or oval duct throws.
            Try
                TaskDialog.Show("list", dut.Diameter.ToString)
            Catch ex As Exception
                TaskDialog.Show("list", "Erreur lors de la lecture du diamètre" & vbCr & ex.Message)
            End Try
        Next
    End Sub

    Public Sub ShowElementList(ByVal elems As IList(Of Element), _
    ByVal header As String)

        Dim msgdebug As String = String.Empty

        msgdebug += " - Class - Category - Name (or Family: Type Name) - Id - " & vbCr

        For Each e As Element In elems
            msgdebug += ElementToString(e)
        Next
        TaskDialog.Show(header & "(" & elems.Count.ToString & "):", msgdebug)

    End Sub

    Public Function ElementToString(e As Element) As String
        If e Is Nothing Then
            Return "none"
        End If

        Dim name As String = ""

        If TypeOf e Is ElementType Then
            Dim nameParam As Parameter = e.Parameter(BuiltInParameter.SYMBOL_FAMILY_AND_TYPE_NAMES_PARAM)

            If Nothing IsNot nameParam Then
                name = nameParam.AsString()
            End If
        Else
            name = e.Name
        End If

        Return e.GetType().Name + "; " + e.Category.Name + "; " + name + "; " + e.Id.IntegerValue.ToString() + vbCr

    End Function

#End Region

End Module
