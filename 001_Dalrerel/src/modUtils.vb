Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

Module modUtils

#Region "Gestion des msgs et des erreurs"

    Public Sub kerMsg(ByVal msg As String)
        TaskDialog.Show("Dalrerel", msg)
    End Sub
#End Region

#Region "Gestion du debug"
    ''' <summary>
    ''' Logs into frmDebug's text box whether or not the window is shown; kerDebugSort picks
    ''' appending (oldest first) or prepending (newest first).
    ''' </summary>
    Public Sub kerDebugMsg(ByVal msg As String)
        If kerDebugSort Then
            frmDebug.txtPrompt.Text = frmDebug.txtPrompt.Text & vbCrLf & msg
        Else
            frmDebug.txtPrompt.Text = msg & vbCrLf & frmDebug.txtPrompt.Text
        End If
    End Sub
#End Region

#Region "Utilitaires de traces"

    Public Sub KerShowElementListSelect(ByVal elems As IEnumerable)
        kerDebugMsg("Liste des éléments de la sélection")
        ' For each element, logs its Id, the Commentaires text and the Diamètre value negated by
        ' the -1 factor; a failed diameter read prints 1.
        For Each e As Element In elems
            kerDebugMsg(e.Id.ToString & vbTab &
                        kerReadParameterString(e, "Commentaires") & vbTab &
                        Str(kerReadParameterDouble(e, "Diamètre", -1)) & vbTab &
                        vbCrLf)

        Next
    End Sub
#End Region

End Module
