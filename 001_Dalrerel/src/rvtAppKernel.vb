#Region "Imports"

Imports Autodesk.Revit
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Microsoft.Win32
Imports Autodesk.Revit.Attributes

#End Region ' Imports

#Region "Application"
<Autodesk.Revit.Attributes.TransactionAttribute(Autodesk.Revit.Attributes.TransactionMode.Manual)>
Partial Public Class rvtAppKernel
    Implements Autodesk.Revit.UI.IExternalApplication

#Region "Implementation de IExternalApplication"
    ' Implémentation de l'interface IExternalApplication avec les méthodes OnStartup et OnShutdown

    Private Function xFindFolderInParents(path As String, target As String) As String
        ' Walks up from path, testing path\target at each level; e.g. from C:\a\b with target INI
        ' it tries C:\a\b\INI, C:\a\INI and C:\INI, then returns Nothing.
        Do
            Dim folder As String = IO.Path.Combine(path, target)
            If IO.Directory.Exists(folder) Then Return folder
            ' GetDirectoryName returns Nothing at the root, which ends the loop.
            path = IO.Path.GetDirectoryName(path)

        Loop While path IsNot Nothing
        Return Nothing
    End Function

    ''' <summary>
    ''' Revit calls this once at load; returning Failed stops the ribbon from being built.
    ''' </summary>
    Public Function OnStartup(ByVal application As UIControlledApplication) As Result _
            Implements IExternalApplication.OnStartup
        ' kerAppInit reports the demo refusal and the folder errors itself.
        If Not kerAppInit() Then Return Result.Failed

        ' The panel goes on Revit's Add-Ins tab; each button runs the named command class from the
        ' assembly at kerLabPath.
        Dim rvtPanel As RibbonPanel = application.CreateRibbonPanel(nameRuban)
        rvtPanel.AddItem(New PushButtonData("FisaTG", "Gaine excentrique", kerLabPath, GetType(FisaTG).FullName))
        rvtPanel.AddItem(New PushButtonData("TGCR", "Gaine équivalente", kerLabPath, GetType(TGCR).FullName))

        ' AddItem returns a RibbonItem that is narrowed to ComboBox here; its member names drive
        ' the Select Case in comboBx_CurrentChanged.
        Dim comboBx As ComboBox = rvtPanel.AddItem(New ComboBoxData("Debug"))
        comboBx.AddItem(New ComboBoxMemberData("HideDebug", "Masquer le suivi"))
        comboBx.AddItem(New ComboBoxMemberData("ShowDebug", "Afficher le suivi"))
        AddHandler comboBx.CurrentChanged, AddressOf comboBx_CurrentChanged

        Return Result.Succeeded
    End Function

    Public Function OnShutdown(ByVal application As UIControlledApplication) As Result _
            Implements IExternalApplication.OnShutdown
        Return Result.Succeeded
    End Function


    ' Event Traitement des combobox
    Public Sub comboBx_CurrentChanged(sender As Object, e As Autodesk.Revit.UI.Events.ComboBoxCurrentChangedEventArgs)
        ' The handler is attached only to the Debug combo box, so the cast is expected to succeed.
        Dim cBox As ComboBox = TryCast(sender, ComboBox)
        Dim cBM As ComboBoxMember = cBox.Current

        ' Debug
        kerDebugMsg("-> Event Combox" & cBM.ItemText & "-" & cBM.Name)

        ' Both choices act only when kerDebug is True; otherwise the change is merely logged.
        ' Activate brings a shown window to the front.
        Select Case cBM.Name
            Case "ShowDebug"
                If kerDebug Then
                    frmDebug.Show()
                    frmDebug.Activate()
                End If
            Case "HideDebug"
                If kerDebug Then
                    frmDebug.Hide()
                End If
            Case Else
                kerDebugMsg("Event non traité")
        End Select

    End Sub


#End Region ' Implémentation de l'interface IExternalApplication

End Class
#End Region ' Application
