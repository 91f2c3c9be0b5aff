Imports System.IO
Imports System.Windows.Forms
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

' The dialogs are module-level forms shared by all tests.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a command as the host does, over a fresh copy of the host stand-in's model, and acts on a
''' dialog as a user would once it is shown.
''' </summary>
Module HostSupport

    Public Function OpenModel() As Document
        Return ModelFile.Read(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "model.txt"))
    End Function

    ' Runs the command with the element selected (0: nothing selected); returns its result and
    ' what it printed.
    Public Function RunCommand(command As IExternalCommand, document As Document, elementId As Integer, ByRef output As String) As Result
        Dim uiDocument As New UIDocument(document)
        If elementId <> 0 Then uiDocument.Selection.SetElementIds({New ElementId(elementId)})
        Dim executed As Result
        output = OutputOf(Sub() executed = command.Execute(New ExternalCommandData(New UIApplication(uiDocument)), "", New ElementSet()))
        Return executed
    End Function

    ' What the action wrote to standard output, where the host stand-in's task dialogs go.
    Public Function OutputOf(action As Action) As String
        Dim output As New StringWriter()
        Dim previous As TextWriter = Console.Out
        Console.SetOut(output)
        Try
            action()
        Finally
            Console.SetOut(previous)
        End Try
        Return output.ToString()
    End Function

    ' Calls action on the first visible form of type T, from the dialog's own message loop. A
    ' failure inside hides the form and is thrown again by Rethrow.
    Private failure As Exception

    Public Sub WhenShown(Of T As Form)(action As Action(Of T))
        failure = Nothing
        Dim timer As New Timer() With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim form As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                If form Is Nothing Then Return
                timer.Stop()
                Try
                    action(form)
                Catch ex As Exception
                    failure = ex
                    form.Hide()
                End Try
            End Sub
        timer.Start()
    End Sub

    Public Sub Rethrow()
        If failure IsNot Nothing Then Throw New Exception("Failure inside the dialog", failure)
    End Sub

    Public Function ValueOf(document As Document, elementId As Integer, name As String) As Parameter
        Return document.GetElement(New ElementId(elementId)).Parameter(name)
    End Function

End Module
