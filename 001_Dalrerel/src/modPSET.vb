''' <summary>
''' Keeps string settings in the per-user VB registry area through GetSetting and SaveSetting, under
''' application kerProCode and section PSET.
''' </summary>
Module modPSET

#Region "Gestion des PSET dans la base de registre"
    Public Function kerPsetRead(ByVal variable As String) As String
        Try
            ' A missing key yields the empty default, while a read that throws yields "NULL", so
            ' callers can tell the two apart.
            Return GetSetting(kerProCode, "PSET", variable, "")
        Catch ex As Exception
            Return "NULL"
        End Try
    End Function
    Public Sub kerPsetSave(ByVal variable As String, ByVal valeur As String)
        SaveSetting(kerProCode, "PSET", variable, valeur)
    End Sub

#Region "Ajustement des PSET"
    Public Sub kerPsetDefPath(ByVal variable As String)
    End Sub
    Public Sub kerPsetDefAppPath()
        Autodesk.Revit.UI.TaskDialog.Show("CODE", "Veuillez sélectionner le répertoire principal d'Dalrerel", "Définition Paramétrage Logiciel")
        kerPsetDefPath("AppPath")
    End Sub

#End Region
#End Region

End Module
