''' <summary>
''' Declares no members or event handlers of its own here.
''' </summary>
Public Class guiDebug

End Class
