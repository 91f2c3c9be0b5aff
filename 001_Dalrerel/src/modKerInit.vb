''' <summary>
''' Checks the add-in's startup conditions: it logs the paths in use, tests the application folder
''' and its INI and SCR subfolders through kerFolderMake, refuses demo mode and shows the debug
''' window when kerDebug is set. Each check runs even after an earlier failure, so every folder
''' problem is logged. Any failure returns False, which OnStartup turns into a failed load.
''' </summary>
Module modKerInit
    Public Function kerAppInit() As Boolean
        Dim reponse As Boolean = True
        ' Vérification de l'existence des répertoire
        kerDebugMsg(">> répertoire DOC : " & Environment.GetFolderPath(Environment.SpecialFolder.Personal))

        If Not kerFolderMake(kerVariablesAppPath()) Then
            kerDebugMsg("-> répertoire APPDATA : ERREUR")
            reponse = False
        End If

        If Not kerFolderMake(kerVariablesAppPath() & "\INI") Then
            kerDebugMsg("-> répertoire INI : ERREUR")
            reponse = False
        End If

        If Not kerFolderMake(kerVariablesAppPath() & "\SCR") Then
            kerDebugMsg("-> répertoire SCR : ERREUR")
            reponse = False
        End If

        ' Affichage des infos
        kerDebugMsg("-> répertoire PathDLL : " & pathDLL)
        kerDebugMsg("-> répertoire PathTMP : " & pathTMP)
        kerDebugMsg("-> répertoire PathAPPDATA : " & pathAPPDATA)

        ' Désactivation de la version démo
        If kerDemo Then
            kerMsg("Le mode Démo est activé et non supporté")
            reponse = False
        End If

        ' Initialisation du debug
        If kerDebug Then
            frmDebug.Text = "Suivi des instructions - " & kerLabName
            frmDebug.Show()
        End If

        Return reponse
    End Function
End Module
