' Stand-in for the CAD host's user-interface API (Autodesk.Revit.UI, .UI.Selection, .UI.Events,
' .Attributes, .ApplicationServices, .Exceptions), written from the add-ins' calls: a ribbon kept in
' memory, a selection set by the host, and task dialogs written to standard output.
Imports Autodesk.Revit.DB

Namespace Autodesk.Revit.UI

    ''' <summary>
    ''' The numeric values here are Succeeded 0, Failed 1 and Cancelled 2, while Revit's Result has
    ''' Failed as -1, Succeeded as 0 and Cancelled as 1, so code that casts a Result to a number
    ''' sees different values.
    ''' </summary>
    Public Enum Result
        Succeeded
        Failed
        Cancelled
    End Enum

    Public Interface IExternalApplication
        Function OnStartup(application As UIControlledApplication) As Result
        Function OnShutdown(application As UIControlledApplication) As Result
    End Interface

    Public Interface IExternalCommand
        Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result
    End Interface

    Public Class ExternalCommandData
        Public Sub New(application As UIApplication)
            Me.Application = application
        End Sub

        Public ReadOnly Property Application As UIApplication
    End Class

    Public Class UIApplication
        Public Sub New(activeUIDocument As UIDocument)
            Me.ActiveUIDocument = activeUIDocument
        End Sub

        Public ReadOnly Property ActiveUIDocument As UIDocument
        Public ReadOnly Property Application As New ApplicationServices.Application()
    End Class

    Public Class UIDocument
        Public Sub New(document As Document)
            Me.Document = document
            Selection = New Selection.Selection(document)
        End Sub

        Public ReadOnly Property Document As Document
        Public ReadOnly Property Selection As Selection.Selection
    End Class

    ''' <summary>
    ''' Shows nothing: writes the dialog as one line on standard output, and returns at once.
    ''' </summary>
    Public Class TaskDialog
        Public Sub New(title As String)
            Me.Title = title
        End Sub

        Public Property Title As String
        Public Property MainInstruction As String
        Public Property MainContent As String
        Public Property FooterText As String
        ''' <summary>
        ''' Show never reads TitleAutoPrefix, so the title is printed as set; in Revit, leaving this
        ''' true puts the add-in's name in front of the dialog title.
        ''' </summary>
        Public Property TitleAutoPrefix As Boolean = True

        Public Sub Show()
            Dim texts = {Title, MainInstruction, MainContent, FooterText}.Where(Function(t) Not String.IsNullOrEmpty(t))
            Console.WriteLine("TaskDialog: " & String.Join(" | ", texts).Replace(vbCr, " ").Replace(vbLf, " "))
        End Sub

        ''' <summary>
        ''' The third argument here is optional body text and nothing is returned, unlike Revit's
        ''' static Show, whose third argument chooses the common buttons and which returns the
        ''' button the user pressed.
        ''' </summary>
        Public Shared Sub Show(title As String, mainInstruction As String, Optional mainContent As String = Nothing)
            Dim dialog As New TaskDialog(title) With {.MainInstruction = mainInstruction, .MainContent = mainContent}
            dialog.Show()
        End Sub
    End Class

    Public Class UIControlledApplication
        Private ReadOnly panels As New List(Of RibbonPanel)

        Public Function CreateRibbonPanel(panelName As String) As RibbonPanel
            Dim panel As New RibbonPanel(panelName)
            panels.Add(panel)
            Return panel
        End Function

        Public Function GetRibbonPanels() As List(Of RibbonPanel)
            Return panels
        End Function
    End Class

    Public Class RibbonPanel
        Private ReadOnly items As New List(Of RibbonItem)

        Friend Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String

        Public Function AddItem(itemData As RibbonItemData) As RibbonItem
            Dim item As RibbonItem = itemData.CreateItem()
            items.Add(item)
            Return item
        End Function

        Public Function GetItems() As IList(Of RibbonItem)
            Return items
        End Function
    End Class

    Public MustInherit Class RibbonItemData
        Protected Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String

        Friend MustOverride Function CreateItem() As RibbonItem
    End Class

    Public Class PushButtonData
        Inherits RibbonItemData

        Public Sub New(name As String, text As String, assemblyName As String, className As String)
            MyBase.New(name)
            Me.Text = text
            Me.AssemblyName = assemblyName
            Me.ClassName = className
        End Sub

        Public ReadOnly Property Text As String
        Public ReadOnly Property AssemblyName As String
        Public ReadOnly Property ClassName As String

        Friend Overrides Function CreateItem() As RibbonItem
            Return New PushButton(Me)
        End Function
    End Class

    Public Class ComboBoxData
        Inherits RibbonItemData

        Public Sub New(name As String)
            MyBase.New(name)
        End Sub

        Friend Overrides Function CreateItem() As RibbonItem
            Return New ComboBox(Name)
        End Function
    End Class

    Public MustInherit Class RibbonItem
        Protected Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
    End Class

    Public Class PushButton
        Inherits RibbonItem

        Friend Sub New(data As PushButtonData)
            MyBase.New(data.Name)
            ItemText = data.Text
            AssemblyName = data.AssemblyName
            ClassName = data.ClassName
        End Sub

        Public ReadOnly Property ItemText As String
        Public ReadOnly Property AssemblyName As String
        Public ReadOnly Property ClassName As String
    End Class

    ''' <summary>
    ''' The first member added becomes current without an event; choosing another raises
    ''' CurrentChanged with the combobox as sender.
    ''' </summary>
    Public Class ComboBox
        Inherits RibbonItem

        Private ReadOnly members As New List(Of ComboBoxMember)
        Private currentMember As ComboBoxMember

        Friend Sub New(name As String)
            MyBase.New(name)
        End Sub

        Public Event CurrentChanged As EventHandler(Of Events.ComboBoxCurrentChangedEventArgs)

        Public Function AddItem(memberData As ComboBoxMemberData) As ComboBoxMember
            Dim member As New ComboBoxMember(memberData.Name, memberData.Text)
            members.Add(member)
            If currentMember Is Nothing Then currentMember = member
            Return member
        End Function

        Public Function GetItems() As IList(Of ComboBoxMember)
            Return members
        End Function

        Public Property Current As ComboBoxMember
            Get
                Return currentMember
            End Get
            Set(value As ComboBoxMember)
                If value Is currentMember Then Return
                currentMember = value
                ' The event arguments carry nothing in this stub, unlike Revit's, which give the
                ' old and new current members.
                RaiseEvent CurrentChanged(Me, New Events.ComboBoxCurrentChangedEventArgs())
            End Set
        End Property
    End Class

    Public Class ComboBoxMemberData
        Public Sub New(name As String, text As String)
            Me.Name = name
            Me.Text = text
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Text As String
    End Class

    Public Class ComboBoxMember
        Friend Sub New(name As String, itemText As String)
            Me.Name = name
            Me.ItemText = itemText
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property ItemText As String
    End Class

End Namespace

Namespace Autodesk.Revit.UI.Events

    Public Class ComboBoxCurrentChangedEventArgs
        Inherits EventArgs
    End Class

End Namespace

Namespace Autodesk.Revit.UI.Selection

    Public Enum ObjectType
        Element
    End Enum

    ''' <summary>
    ''' The elements the user has selected, set by the host; a pick takes them instead of asking.
    ''' </summary>
    Public Class Selection
        Private ReadOnly document As Document
        Private selected As New List(Of ElementId)

        Friend Sub New(document As Document)
            Me.document = document
        End Sub

        Public Sub SetElementIds(elementIds As ICollection(Of ElementId))
            selected = elementIds.ToList()
        End Sub

        ' With nothing selected the pick is cancelled, as when the user presses Esc.
        Public Function PickObject(objectType As ObjectType, statusPrompt As String) As Reference
            If selected.Count = 0 Then Throw New Exceptions.OperationCanceledException("The user aborted the pick operation.")
            Return New Reference(document.GetElement(selected(0)))
        End Function

        Public Function PickObjects(objectType As ObjectType, statusPrompt As String) As IList(Of Reference)
            ' With nothing selected this returns an empty list instead of throwing
            ' OperationCanceledException, as Revit does when the user cancels a multiple pick.
            Return selected.Select(Function(id) New Reference(document.GetElement(id))).ToList()
        End Function
    End Class

End Namespace

Namespace Autodesk.Revit.Attributes

    Public Enum TransactionMode
        Manual
    End Enum

    <AttributeUsage(AttributeTargets.Class)>
    Public Class TransactionAttribute
        Inherits Attribute

        Public Sub New(mode As TransactionMode)
            Me.Mode = mode
        End Sub

        Public ReadOnly Property Mode As TransactionMode
    End Class

End Namespace

Namespace Autodesk.Revit.ApplicationServices

    Public Class Application
    End Class

End Namespace

Namespace Autodesk.Revit.Exceptions

    Public Class OperationCanceledException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

End Namespace
