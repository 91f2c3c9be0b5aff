Imports System.IO
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes

Module modKerFile

    '--------------------------------
    '- FichierExist
    '- Vérifier l'existence d'un fichier
    '--------------------------------
    '- 18-05-2014 : première version
    '--------------------------------
    Public Function kerFileExist(ByVal fichier As String) As Boolean

        Dim CheminEtNomDeFichier As String

        Try
            ' Dir accepts wildcards, so a pattern counts as existing when any file matches it; a
            ' path Dir rejects gives False.
            CheminEtNomDeFichier = Dir(fichier, FileAttribute.Normal)
        Catch ex As Exception
            Return False
        End Try

        If CheminEtNomDeFichier = "" Then
            'le fichier n'existe pas
            kerFileExist = False
        Else
            'le fichier existe
            kerFileExist = True
        End If

    End Function

    '-------------------------------------------------------------------------------
    '- kerFolderMake
    '- Créer un dossier
    '-------------------------------------------------------------------------------
    '- 21-11-2014 : première version
    '-------------------------------------------------------------------------------
    Public Function kerFolderMake(ByVal nom As String) As Boolean

        Try

            Dim monDossier As New DirectoryInfo(nom)
            ' Create also makes missing parent folders and does nothing if the folder exists; any
            ' failure gives False.
            monDossier.Create()

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    '-------------------------------------------------------------------------------
    '- kerFileCopy
    '- Copier un fichier
    '-------------------------------------------------------------------------------
    '- 09-03-2017 : première version
    '-------------------------------------------------------------------------------
    Public Function kerFileCopy(ByVal fichiersource As String, ByVal chemindestination As String, ByVal fichierdestination As String) As Boolean

        Dim chemin As String

        Try
            ' The source is always looked up in the Dbx folder under the application path, by
            ' exact bare file name.
            chemin = kerVariablesAppPath() & "\Dbx" 'on est forcément dans le chemin de l'application

            '-> ouvrir un dossier
            Dim monDossier As New DirectoryInfo(chemin)

            '-> s'il contient des fichiers & dossiers: on commence par trouver les fichiers
            For Each monFichier As FileSystemInfo In monDossier.GetFileSystemInfos

                If TypeOf (monFichier) Is FileInfo Then

                    If monFichier.Name = fichiersource Then
                        'copier le fichier

                        Dim fichier As FileInfo = DirectCast(monFichier, FileInfo)

                        ' CopyTo does not overwrite, so an existing target throws and the function
                        ' returns False.
                        fichier.CopyTo(chemindestination & "\" & fichierdestination)

                    End If
                End If
            Next
        Catch ex As Exception
            Return False
        End Try

        ' True is also returned when no file matched.
        Return True

    End Function

    '-------------------------------------------------------------------------------
    '- kerFileDelete
    '- Supprimer un fichier
    '-------------------------------------------------------------------------------
    '- 07-05-2014 : première version
    '- 06-01-2021 : suppression pour NetPurge
    '- 26-10-2021 : argument répertoire
    '-------------------------------------------------------------------------------
    Public Function kerFileDelete(ByVal chemin As String, ByVal fichier As String) As Boolean

        Try
            '-> ouvrir un dossier
            Dim monDossier As New DirectoryInfo(chemin)

            '-> s'il contient des fichiers & dossiers: on commence par trouver les fichiers
            For Each monFichier As FileSystemInfo In monDossier.GetFileSystemInfos

                If TypeOf (monFichier) Is FileInfo Then

                    ' Exact, case-sensitive name match; True is still returned when nothing
                    ' matched.
                    If monFichier.Name = fichier Then
                        'supprimer le fichier

                        Dim monFile As FileInfo = DirectCast(monFichier, FileInfo)

                        monFile.Delete()

                    End If
                End If
            Next
        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    '-------------------------------------------------------------------------------
    '- kerFileSizeDirectory
    '- Mesurer la taille totale des fichiers contenus dans un dossier et ses sous-dossiers
    '-------------------------------------------------------------------------------
    '- 25-11-2015 : première version
    '- 12-10-2018 : gérer l'exception
    '-------------------------------------------------------------------------------
    Public Function kerFileSizeDirectory(ByVal chemin As String) As Long

        Dim longueur As Long

        Try
            Dim monDossier As New DirectoryInfo(chemin)

            'Pour chaque fichier contenu dans le dossier...
            Dim mesFichiers() As FileInfo = monDossier.GetFiles()
            Dim fic As FileInfo
            For Each fic In mesFichiers
                longueur += fic.Length
            Next

            'Pour chaque sous-dossier contenu dans le dossier...
            Dim mesDossiers() As DirectoryInfo = monDossier.GetDirectories()
            Dim dos As DirectoryInfo
            For Each dos In mesDossiers
                ' A failing subfolder returns 0 for itself, so the total skips it and counting
                ' goes on.
                longueur += kerFileSizeDirectory(dos.FullName)
            Next
        Catch ex As Exception
            ' A failure at this level drops everything summed so far here.
            Return 0
        End Try

        Return longueur

    End Function

    '-------------------------------------------------------------------------------
    '- Supprimer tous les fichiers d'un répertoire
    '-------------------------------------------------------------------------------
    '- 07-05-2014 : première version
    ' -07-11-2015 : sans seulement les fichiers du dossier racine
    '-------------------------------------------------------------------------------
    Sub kerFileClearDirectory(ByVal chemin As String)

        Try
            Dim monDossier As New DirectoryInfo(chemin)

            'Pour chaque fichier contenu dans le dossier...
            Dim mesFichiers() As FileInfo = monDossier.GetFiles()

            'le supprimer
            Dim fic As FileInfo
            ' Only files in the top folder are removed; subfolders stay. The first failing delete
            ' stops the loop and leaves the rest.
            For Each fic In mesFichiers
                fic.Delete()
            Next
        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

End Module
