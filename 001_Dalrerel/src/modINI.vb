Imports System.IO
Imports System.Text

Module modINI

    ' Pour lire une entrée d'un fichier INI
    ' utiliser GetPrivateProfileString de kernel32.dll
    Private Declare Function GetPrivateProfileString Lib "kernel32" _
        Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, _
        ByVal lpKeyName As String, _
        ByVal lpDefault As String, _
        ByVal lpReturnedString As System.Text.StringBuilder, _
        ByVal nSize As Integer, _
        ByVal lpFileName As String) As Integer

    ' Pour écrire dans le fichier INI
    ' to write into INI file use WritePrivateProfileString
    ' from kernel32.dll
    Private Declare Function WritePrivateProfileString Lib "kernel32" _
     Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, _
       ByVal lpKeyName As String, _
       ByVal lpString As String, _
       ByVal lpFileName As String) As Integer


    'To retrieve Sections from ini file. Also kernel32.dll is used
    Private Declare Function GetPrivateProfileSectionNames Lib "kernel32.dll" _
        Alias "GetPrivateProfileSectionNamesA" ( _
            ByVal lpszReturnBuffer() As Byte, _
            ByVal nSize As Integer, _
            ByVal lpFileName As String) As Integer


    ''' <summary>
    ''' Buffer length for both reads; longer values or section lists come back cut to this size.
    ''' </summary>
    Const MAX_ENTRY = 32768 '2^15

    '---------------------------------------------------------------------------
    '- kerIniRead
    '- Retourne la valeur d'une variable contenue dans une section
    '---------------------------------------------------------------------------
    '- 26-04-2014 : première version
    '---------------------------------------------------------------------------
    Public Function kerIniRead(ByVal file As String, ByVal Entete As String, ByVal Variable As String) As String

        ' "NULL" is returned for a missing section or key and when the call throws, so callers
        ' test for this text, not Nothing.
        Dim defaultstring As String = "NULL"
        Dim fichier As String

        ' Only a name ending in lowercase "ini" is used as a path as is; any other name resolves
        ' to the ini folder under the application path with ".ini" appended.
        If Right(file, 3) = "ini" Then
            fichier = file
        Else
            fichier = kerVariablesAppPath() & "\ini\" & file & ".ini"
        End If

        Dim ret As String

        Try
            Dim returnString As New System.Text.StringBuilder(MAX_ENTRY)
            GetPrivateProfileString(Entete, Variable, defaultstring, returnString, MAX_ENTRY, fichier)
            ret = returnString.ToString()
        Catch
            ret = defaultstring
        End Try

        Return ret

    End Function

    '---------------------------------------------------------------------------
    '- kerIniWrite
    '- Ecrire une valeur dans un fichier INI
    '---------------------------------------------------------------------------
    '- 26-04-2013 : modification
    '---------------------------------------------------------------------------
    Public Function kerIniWrite(ByVal file As String, ByVal Entete As String, ByVal Variable As String, ByVal Valeur As String) As Boolean

        Dim fichier As String

        If Right(file, 3) = "ini" Then
            fichier = file
        Else
            fichier = kerVariablesAppPath() & "\ini\" & file & ".ini"
        End If

        ' The API gives 0 when the value could not be written, e.g. to a read-only file.
        If WritePrivateProfileString(Entete, Variable, Valeur, fichier) = 0 Then Return False

        Return True

    End Function

    Public Function kerIniDelete(ByVal file As String, ByVal Entete As String, Optional Variable As String = Nothing) As Boolean

        Dim fichier As String

        If Right(file, 3) = "ini" Then
            fichier = file
        Else
            fichier = kerVariablesAppPath() & "\ini\" & file & ".ini"
        End If

        ' A Nothing value deletes the key; when Variable is omitted it is Nothing too, and the
        ' whole section is deleted.
        If WritePrivateProfileString(Entete, Variable, Nothing, fichier) = 0 Then Return False

        Return True

    End Function

    '---------------------------------------------------------------------------
    '- SectionsINI
    '- retourner la liste des sections d'un fichier INI
    '---------------------------------------------------------------------------
    '- 26-04-2014 : première version
    '---------------------------------------------------------------------------
    Function SectionsINI(ByVal file As String) As ArrayList

        Dim fichier As String
        Dim plist As ArrayList
        Dim allData() As Byte
        Dim allDataString As String
        Dim retVal As Integer
        Dim encod As Encoding
        Dim begin As Integer = 0

        If Right(file, 3) = "ini" Then
            fichier = file
        Else
            fichier = kerVariablesAppPath() & "\ini\" & file & ".ini"
        End If

        plist = New ArrayList() 'avec Dynamic Load(), ArrayList est nécessaire

        ' ReDim gives MAX_ENTRY + 1 bytes, one more than the size passed to the API.
        ReDim allData(MAX_ENTRY)

        Try
            retVal = GetPrivateProfileSectionNames(allData, MAX_ENTRY, fichier)
        Catch
            ' Any failure of the call returns the empty list.
            GoTo Salir
        End Try

        ' The "A" API writes the names in the system's ANSI code page.
        encod = System.Text.Encoding.Default

        If retVal > 0 Then
            ' The whole buffer is decoded, so its unused zero bytes become null characters too.
            allDataString = encod.GetString(allData)
            retVal = 0
            begin = -1

            'Loop to get all Sections upto Null
            Do
                ' Begin starts at -1 so the first search starts at index 0. Example: "A" Chr(0)
                ' "BC" Chr(0) Chr(0) yields "A" and "BC".
                retVal = allDataString.IndexOf(Chr(0), begin + 1)
                'The end of the list is marked by two null terminating characters (String and Chr(0))
                If retVal - begin = 1 OrElse retVal = -1 Then
                    Exit Do
                Else
                    Try
                        ' Takes the text between two separators: begin 1 and retVal 4 take 2
                        ' characters from index 2.
                        plist.Add(allDataString.Substring(begin + 1, retVal - begin - 1))
                        'we get Section Names to the ArrayList
                    Catch

                    End Try
                    begin = retVal
                End If
            Loop
        End If
Salir:
        Return plist

    End Function



End Module
