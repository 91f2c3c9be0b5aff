Imports Autodesk.Revit.UI

Module modKerVariables

#Region "Fonction de définition des paramètres"

    ''' <summary>
    ''' Root data folder under LOCALAPPDATA; kerAppInit checks it and its INI and SCR subfolders at
    ''' startup.
    ''' </summary>
    Public Function kerVariablesAppPath() As String
        Return pathAPPDATA & "\Dalrerel"
    End Function

    Public Function kerVariablesAppNom() As String
        Return "Dalrerel"
    End Function

    Public Function kerVariablesAppVersion() As String
        Return appVersion
    End Function
#End Region

End Module
