Module modSerialiZer

#Region "Gestion des autorisations"
    Public Function ControlAutorisation(ByVal code As String) As Boolean
        Return True
    End Function

#End Region

#Region "Numéro de Série"
    Public Sub SaisieNumeroSerie()
        frmSerialiZer.txtCodeClient.Text = kerPsetRead("CLIENT")
        frmSerialiZer.txtNumeroSerie.Text = kerPsetRead("CODE")
        frmSerialiZer.ShowDialog()

        kerPsetSave("CODE", frmSerialiZer.txtNumeroSerie.Text)

    End Sub
#End Region

#Region "Gestion des autorisations"

    Public Function KeysIndexOf(ByVal key As String) As Integer
        Dim reponse As Integer = -1
        Try
            reponse = keys.IndexOf(key)
        Catch ex As Exception
            kerDebugMsg("Erreur lors la lecture d'une clef : " & key & vbCrLf & ex.Message)
        End Try
        Return reponse
    End Function

    Public Function KeysValue(ByVal key As String, ByVal offset As Integer) As String

        Dim index As Integer = KeysIndexOf(key)

        If index = -1 Then Return "NULL"
        Dim reponse As String
        Try
            reponse = keys.Item(index + offset)
        Catch ex As Exception
            kerDebugMsg("Erreur lors de la lecture du valeur de clef : " & key & vbCrLf & ex.Message)
            reponse = "NULL"
        End Try

        Return reponse
    End Function

#End Region

End Module
