Imports System.IO

Module modCSV

    '---------------------------------------------------------------------------
    '- kerReadCSV
    '- Lire un fichier CSV et retourne une liste de listes dans un fichier CSV
    '---------------------------------------------------------------------------
    '- 30-05-2019 : première version
    '---------------------------------------------------------------------------
    Public Function kerReadCSV(ByVal fichier As String) As IList(Of IList)

        Dim list As New List(Of IList)

        ' Returns Nothing rather than an empty list when the file is missing, so callers must test
        ' for Nothing.
        If kerFileExist(fichier) Then
            For Each Line As String In File.ReadLines(fichier)
                ' Every semicolon splits, quoted or not; an empty line gives one empty field.
                Dim data As IList(Of String) = Split(Line, ";")
                list.Add(data)
            Next
            Return list
        Else
            kerDebugMsg("-> le fichier CSV n'existe pas : " & fichier)
            Return Nothing
        End If

    End Function

End Module
