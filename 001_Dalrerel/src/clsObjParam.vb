''' <summary>
''' Pairs two strings, nom and valeur, which the constructor sets together. Each property then reads
''' or replaces its own backing field directly, with no checks, so either string may hold Nothing.
''' </summary>
Public Class clsObjParam

    Private _nom As String
    Private _valeur As String

    Public Sub New(ByVal nom As String, ByVal valeur As String)
        Me._nom = nom
        Me._valeur = valeur
    End Sub


    Public Property nom() As String
        Get
            Return Me._nom
        End Get
        Set(ByVal Value As String)
            Me._nom = Value
        End Set
    End Property

    Public Property valeur() As String
        Get
            Return Me._valeur
        End Get
        Set(ByVal Value As String)
            Me._valeur = Value
        End Set
    End Property

End Class
