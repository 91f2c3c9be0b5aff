' Part of the CAD host stand-in: reads a model file into a document.
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports Autodesk.Revit.DB

Public Module ModelFile

    ''' <summary>
    ''' One element a line, "id;Class;Category;Name;TypeId;param=value;param=value...", lines
    ''' starting with "#" ignored. A value with a decimal point is a Double (internal units), a whole
    ''' number an Integer, anything else a String; a parameter named after a BuiltInParameter is that
    ''' built-in parameter.
    ''' </summary>
    Public Function Read(path As String) As Document
        Dim document As New Document()
        Dim api As Assembly = GetType(Element).Assembly
        For Each line As String In File.ReadLines(path)
            If line.Trim() = "" OrElse line.StartsWith("#") Then Continue For
            Dim fields As String() = line.Split(";"c)
            Dim elementClass As Type = If(api.GetType("Autodesk.Revit.DB." & fields(1)), api.GetType("Autodesk.Revit.DB.Mechanical." & fields(1)))
            Dim element = CType(Activator.CreateInstance(elementClass), Element)
            element.Id = New ElementId(CInt(fields(0)))
            element.Category = New Category(fields(2))
            element.Name = fields(3)
            If fields(4) <> "" Then element.TypeId = New ElementId(CInt(fields(4)))
            For Each field As String In fields.Skip(5)
                Dim pair As String() = field.Split(New Char() {"="c}, 2)
                element.Parameters.Add(ReadParameter(pair(0), pair(1)))
            Next
            document.Add(element)
        Next
        Return document
    End Function

    Private Function ReadParameter(name As String, text As String) As Parameter
        Dim value As Object = text
        Dim kind As ParameterType = ParameterType.Text
        Dim whole As Integer
        Dim number As Double
        If Integer.TryParse(text, NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, whole) Then
            value = whole
            kind = ParameterType.Integer
        ElseIf text.Contains(".") AndAlso Double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, number) Then
            value = number
            kind = ParameterType.Length
        End If

        Dim builtIn As BuiltInParameter
        If Not [Enum].TryParse(name, builtIn) Then builtIn = BuiltInParameter.INVALID
        Return New Parameter(New InternalDefinition(name, kind, builtIn), value)
    End Function

End Module
