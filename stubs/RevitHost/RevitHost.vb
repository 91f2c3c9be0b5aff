' Stand-in for the CAD host program, the host's part and no more: it loads an add-in from its
' manifest, opens a model file, prints the ribbon, and presses one ribbon item.
'   RevitHost <manifest.addin> <model file> [<ribbon item name> [<element id>]]
Imports System.IO
Imports System.Reflection
Imports System.Xml.Linq
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

Module RevitHost

    <STAThread>
    Function Main(args As String()) As Integer
        If args.Length < 2 Then
            Console.WriteLine("RevitHost <manifest.addin> <model file> [<ribbon item name> [<element id>]]")
            Return 2
        End If

        Dim manifest As String = Path.GetFullPath(args(0))
        ' Only the first AddIn entry of Type "Application" is loaded, and any other entries in the
        ' manifest are ignored, whereas Revit loads every add-in the manifest lists.
        Dim addIn As XElement = XDocument.Load(manifest).Descendants("AddIn").First(Function(a) CStr(a.Attribute("Type")) = "Application")
        Dim addInPath As String = Path.Combine(Path.GetDirectoryName(manifest), CStr(addIn.Element("Assembly")))
        ' The add-in's own dependencies are looked up beside it.
        AddHandler AppDomain.CurrentDomain.AssemblyResolve,
            Function(sender, e)
                Dim dependency As String = Path.Combine(Path.GetDirectoryName(addInPath), New AssemblyName(e.Name).Name & ".dll")
                Return If(File.Exists(dependency), Assembly.LoadFrom(dependency), Nothing)
            End Function
        Dim application = CType(Assembly.LoadFrom(addInPath).CreateInstance(CStr(addIn.Element("FullClassName"))), IExternalApplication)
        Dim uiApplication As New UIControlledApplication()

        Dim startup As Result = application.OnStartup(uiApplication)
        If startup <> Result.Succeeded Then
            Console.WriteLine("OnStartup: " & startup.ToString())
            Return 1
        End If

        Dim document As Document = ModelFile.Read(args(1))
        PrintRibbon(uiApplication)
        If args.Length > 2 Then Press(uiApplication, args(2), document, If(args.Length > 3, New ElementId(CInt(args(3))), Nothing))

        application.OnShutdown(uiApplication)
        Return 0
    End Function

    Private Sub PrintRibbon(uiApplication As UIControlledApplication)
        For Each panel As RibbonPanel In uiApplication.GetRibbonPanels()
            Console.WriteLine("Panel " & panel.Name)
            For Each item As RibbonItem In panel.GetItems()
                If TypeOf item Is PushButton Then
                    Dim button = DirectCast(item, PushButton)
                    Console.WriteLine("  PushButton " & button.Name & " (" & button.ItemText & ") -> " & button.ClassName)
                ElseIf TypeOf item Is ComboBox Then
                    Dim names = DirectCast(item, ComboBox).GetItems().Select(Function(m) m.Name)
                    Console.WriteLine("  ComboBox " & item.Name & ": " & String.Join(", ", names))
                End If
            Next
        Next
    End Sub

    ' A push button runs its command on the element given as the selection; a combobox member
    ' becomes current.
    Private Sub Press(uiApplication As UIControlledApplication, itemName As String, document As Document, elementId As ElementId)
        For Each item As RibbonItem In uiApplication.GetRibbonPanels().SelectMany(Function(p) p.GetItems())
            Dim button = TryCast(item, PushButton)
            If button IsNot Nothing AndAlso button.Name = itemName Then
                Dim uiDocument As New UIDocument(document)
                If elementId IsNot Nothing Then uiDocument.Selection.SetElementIds({elementId})
                Dim command = CType(Assembly.LoadFrom(button.AssemblyName).CreateInstance(button.ClassName), IExternalCommand)
                Dim message As String = ""
                ' The element set stays empty and is never read after the command returns, whereas
                ' Revit highlights the elements that a failing command puts in it.
                Dim executed As Result = command.Execute(New ExternalCommandData(New UIApplication(uiDocument)), message, New ElementSet())
                Console.WriteLine("Result: " & executed.ToString() & If(message = "", "", " " & message))
                If elementId IsNot Nothing Then
                    For Each parameter As Parameter In document.GetElement(elementId).Parameters
                        Console.WriteLine(parameter.Definition.Name & " = " & parameter.AsValueString())
                    Next
                End If
                Return
            End If

            Dim combo = TryCast(item, ComboBox)
            Dim member = combo?.GetItems().FirstOrDefault(Function(m) m.Name = itemName)
            If member IsNot Nothing Then
                combo.Current = member
                Return
            End If
        Next
        Console.WriteLine("No ribbon item named " & itemName)
    End Sub

End Module
