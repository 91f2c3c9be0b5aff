Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

Module modPublicVariables
    Public Const appName As String = "Dalrerel"
    Public Const appVersion As String = "2.17.07.08"

    Public Const kerLabName As String = "Dalrerel"
    ''' <summary>
    ''' Gates showing frmDebug at startup and through the ribbon combo box; kerDebugMsg writes to
    ''' frmDebug regardless.
    ''' </summary>
    Public kerDebug As Boolean = False
    Public kerDemo As Boolean = False
    ''' <summary>
    ''' True appends each debug message at the bottom of the log; False puts the newest on top.
    ''' </summary>
    Public kerDebugSort As Boolean = False

    ''' <summary>
    ''' Constructed as soon as any member of this module is first used.
    ''' </summary>
    Public frmDebug As guiDebug = New guiDebug()
    Public frmSerialiZer As guiSerialiZer = New guiSerialiZer()
    ''' <summary>
    ''' Flat list searched by KeysIndexOf; KeysValue returns the item at a given offset after a
    ''' found key.
    ''' </summary>
    Public keys As List(Of String) = New List(Of String)

    Public fileKeys As String

    Public kerDateLimite As Integer = 1429

    Public kerModuleDemo As Boolean = False
    Public kerModuleExpert As Boolean = False
    Public kerDistributeur As String = "X"
    Public kerCodeClient As String = ""
    ''' <summary>
    ''' Registry application name for kerPsetRead and kerPsetSave.
    ''' </summary>
    Public kerProCode As String = "TGQ"
    Public kerNumeroSerie As String = ""

    ' Declaration des chemins nécessaires à l'application
    Public pathDLL As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location)
    Public pathTMP As String = System.Environment.GetEnvironmentVariable("TMP")
    Public pathAPPDATA As String = System.Environment.GetEnvironmentVariable("LOCALAPPDATA")
    Public pathDOCUMENTS As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
    ' Details sur les fichiers constitutif de l'application
    Public kerLabPath As String = System.IO.Path.Combine(pathDLL, "Dalrerel.dll")
    Public nameRuban As String = "Dalrerel"

    Public _rvtDoc As Document

    Public frmFisaTG As guiFisaTG = New guiFisaTG()
    Public frmTGCR As guiTGCR = New guiTGCR()


    Public posPlan As Integer
    Public PosElevation As Integer
    Public strListFamilyName() As String
    Public intListFamilyName As Integer
    Public intNbrTGCR As Integer
    Public dblLargeurTGCR() As Double
    Public dblHauteurTGCR() As Double

    Public Declare Function SetProcessDPIAware Lib "user32.dll" Alias "SetProcessDPIAware" () As Boolean

End Module
