' Stand-in for the CAD host's database API (Autodesk.Revit.DB and .DB.Mechanical), written from
' the add-ins' calls: an in-memory document of elements and parameters, with transactions and
' unit conversion. It holds only what the add-ins and the host stand-in use.
Imports System.Runtime.InteropServices

Namespace Autodesk.Revit.DB

    Public Enum StorageType
        None
        [Integer]
        [Double]
        [String]
        ElementId
    End Enum

    ' The add-ins treat every type numbered above 100 (the discipline types) as carrying a unit.
    Public Enum ParameterType
        Invalid
        Text
        [Integer]
        Number
        Length
        Area
        Volume
        Angle
        YesNo
        Force
        LinearForce
        AreaForce
        Moment
        HVACPressure = 101
        HVACAirflow
        HVACVelocity
        HVACFriction
        HVACDuctSize
        HVACDuctInsulationThickness
        HVACDuctLiningThickness
        HVACRoughness
        PipingPressure
        PipingFlow
        PipingVelocity
        PipingFriction
        PipeSize
        PipingRoughness
    End Enum

    Public Enum DisplayUnitType
        DUT_UNDEFINED
        DUT_MILLIMETERS
        DUT_SQUARE_METERS
        DUT_CUBIC_METERS
        DUT_DECIMAL_DEGREES
        DUT_PASCALS
        DUT_CUBIC_METERS_PER_HOUR
        DUT_METERS_PER_SECOND
        DUT_PASCALS_PER_METER
    End Enum

    Public Enum BuiltInParameter
        INVALID
        ELEM_FAMILY_AND_TYPE_PARAM
        ELEM_TYPE_PARAM
        SYMBOL_FAMILY_NAME_PARAM
        SYMBOL_FAMILY_AND_TYPE_NAMES_PARAM
    End Enum

    Public Enum BuiltInParameterGroup
        INVALID
    End Enum

    Public Enum BuiltInCategory
        INVALID
        OST_Doors
        OST_Walls
        OST_DuctCurves
        OST_DuctFitting
    End Enum

    Public Enum FamilySource
        Family
        Project
    End Enum

    Public Class UnitUtils
        Private Const FootInMeters As Double = 0.3048

        ' Internal units are feet-based: length in ft, area in ft², volume in ft³, angle in
        ' radians, pressure in kg/(ft·s²), flow in ft³/s, velocity in ft/s, friction in kg/(ft²·s²).
        Public Shared Function ConvertFromInternalUnits(value As Double, displayUnit As DisplayUnitType) As Double
            Select Case displayUnit
                Case DisplayUnitType.DUT_MILLIMETERS
                    Return value * FootInMeters * 1000
                Case DisplayUnitType.DUT_SQUARE_METERS
                    Return value * FootInMeters ^ 2
                Case DisplayUnitType.DUT_CUBIC_METERS
                    Return value * FootInMeters ^ 3
                Case DisplayUnitType.DUT_DECIMAL_DEGREES
                    Return value * 180 / Math.PI
                Case DisplayUnitType.DUT_PASCALS
                    Return value / FootInMeters
                Case DisplayUnitType.DUT_CUBIC_METERS_PER_HOUR
                    Return value * FootInMeters ^ 3 * 3600
                Case DisplayUnitType.DUT_METERS_PER_SECOND
                    Return value * FootInMeters
                Case DisplayUnitType.DUT_PASCALS_PER_METER
                    Return value / FootInMeters ^ 2
                Case Else
                    Return value
            End Select
        End Function
    End Class

    Public Class ElementId
        Public Sub New(id As Integer)
            IntegerValue = id
        End Sub

        Public Shared ReadOnly Property InvalidElementId As ElementId = New ElementId(-1)

        Public ReadOnly Property IntegerValue As Integer

        Public Overrides Function Equals(obj As Object) As Boolean
            Return TypeOf obj Is ElementId AndAlso DirectCast(obj, ElementId).IntegerValue = IntegerValue
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return IntegerValue
        End Function

        Public Overrides Function ToString() As String
            Return IntegerValue.ToString()
        End Function
    End Class

    Public Class Category
        ' A name that spells a BuiltInCategory member (e.g. "OST_Walls") is that category.
        Public Sub New(name As String)
            Me.Name = name
            [Enum].TryParse(name, BuiltInCategory)
        End Sub

        Public ReadOnly Property Name As String
        Friend ReadOnly BuiltInCategory As BuiltInCategory
    End Class

    ''' <summary>
    ''' The model: elements in the order they were added, and the changes of the open transaction.
    ''' </summary>
    Public Class Document
        Private ReadOnly elements As New List(Of Element)
        ' Nothing outside a transaction; inside, how to undo each change made so far.
        Private undoLog As List(Of Action)

        Public Sub Add(element As Element)
            element.ownerDocument = Me
            elements.Add(element)
        End Sub

        Public Function GetElement(id As ElementId) As Element
            Return elements.Find(Function(e) e.Id.Equals(id))
        End Function

        Public Function GetElement(reference As Reference) As Element
            Return GetElement(reference.ElementId)
        End Function

        Public ReadOnly Property IsModifiable As Boolean
            Get
                Return undoLog IsNot Nothing
            End Get
        End Property

        Friend ReadOnly Property AllElements As IEnumerable(Of Element)
            Get
                Return elements
            End Get
        End Property

        Friend Sub BeginChanges()
            If IsModifiable Then Throw New InvalidOperationException("A transaction is already started.")
            undoLog = New List(Of Action)
        End Sub

        Friend Sub EndChanges(keep As Boolean)
            If Not IsModifiable Then Throw New InvalidOperationException("No transaction is started.")
            If Not keep Then
                For i As Integer = undoLog.Count - 1 To 0 Step -1
                    undoLog(i)()
                Next
            End If
            undoLog = Nothing
        End Sub

        ' Every change goes through here: outside a transaction it throws, as the host does.
        Friend Sub Modify(undo As Action)
            ' Outside a transaction this throws a System.InvalidOperationException, where the host
            ' throws its own ModificationOutsideTransactionException.
            If Not IsModifiable Then Throw New InvalidOperationException("Modification outside of a transaction.")
            undoLog.Add(undo)
        End Sub
    End Class

    Public Class Transaction
        Private ReadOnly document As Document

        ''' <summary>
        ''' The name is kept nowhere, so a transaction starts under any name, even an empty one; the
        ''' host refuses to start a transaction without a name.
        ''' </summary>
        Public Sub New(document As Document, name As String)
            Me.document = document
        End Sub

        ''' <summary>
        ''' Start, Commit and RollBack return nothing here, where the host's return a
        ''' TransactionStatus; this Transaction is also not IDisposable, unlike the host's.
        ''' </summary>
        Public Sub Start()
            document.BeginChanges()
        End Sub

        Public Sub Commit()
            document.EndChanges(True)
        End Sub

        Public Sub RollBack()
            document.EndChanges(False)
        End Sub
    End Class

    Public Class Element
        Public Property Id As ElementId
        Public Property Name As String
        Public Property Category As Category
        ' The type the element starts with; ChangeTypeId changes it inside a transaction.
        Public Property TypeId As ElementId = ElementId.InvalidElementId
        Friend ownerDocument As Document
        Public ReadOnly Property Parameters As ParameterSet
        Public ReadOnly Property GeometryObjects As New List(Of GeometryObject)

        Public Sub New()
            Parameters = New ParameterSet(Me)
        End Sub

        Public ReadOnly Property Document As Document
            Get
                Return ownerDocument
            End Get
        End Property

        Public Function GetTypeId() As ElementId
            Return TypeId
        End Function

        ''' <summary>
        ''' Any id is accepted here, even one that names no type or a type of another class; the
        ''' host checks that typeId is a valid type for the element and throws otherwise.
        ''' </summary>
        Public Function ChangeTypeId(typeId As ElementId) As ElementId
            Dim previous As ElementId = Me.TypeId
            Document.Modify(Sub() Me.TypeId = previous)
            Me.TypeId = typeId
            Return Id
        End Function

        Public Function GetParameters(name As String) As IList(Of Parameter)
            Return Parameters.Where(Function(p) p.Definition.Name = name).ToList()
        End Function

        Public ReadOnly Property Parameter(name As String) As Parameter
            Get
                Return GetParameters(name).FirstOrDefault()
            End Get
        End Property

        Public ReadOnly Property Parameter(builtIn As BuiltInParameter) As Parameter
            Get
                Return Parameters.FirstOrDefault(Function(p) TypeOf p.Definition Is InternalDefinition AndAlso
                    DirectCast(p.Definition, InternalDefinition).BuiltInParameter = builtIn)
            End Get
        End Property

        ''' <summary>
        ''' The options are ignored and the stored objects come back as they are, where the host
        ''' computes geometry from the options' detail level, references and visibility settings.
        ''' </summary>
        Public ReadOnly Property Geometry(options As Options) As GeometryElement
            Get
                Return New GeometryElement(GeometryObjects)
            End Get
        End Property
    End Class

    Public Class ElementType
        Inherits Element
    End Class

    Public Class FamilySymbol
        Inherits ElementType
    End Class

    Public Class FamilyInstance
        Inherits Element
    End Class

    Public Class Family
        Inherits Element
    End Class

    Public Class Wall
        Inherits Element
    End Class

    Public Class WallType
        Inherits ElementType
    End Class

    ''' <summary>
    ''' Empty here, where the host's ElementSet is a collection of elements with Insert, Size and
    ''' enumeration.
    ''' </summary>
    Public Class ElementSet
    End Class

    Public Class ParameterSet
        Inherits ObjectModel.Collection(Of Parameter)

        Private ReadOnly owner As Element

        Friend Sub New(owner As Element)
            Me.owner = owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Parameter)
            item.Element = owner
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public MustInherit Class Definition
        Protected Sub New(name As String, parameterType As ParameterType)
            Me.Name = name
            Me.ParameterType = parameterType
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property ParameterType As ParameterType
        Public Property ParameterGroup As BuiltInParameterGroup
    End Class

    ' A built-in or project parameter; BuiltInParameter is INVALID for a project parameter.
    Public Class InternalDefinition
        Inherits Definition

        Public Sub New(name As String, parameterType As ParameterType, Optional builtIn As BuiltInParameter = BuiltInParameter.INVALID)
            MyBase.New(name, parameterType)
            BuiltInParameter = builtIn
        End Sub

        Public ReadOnly Property BuiltInParameter As BuiltInParameter
    End Class

    ' A shared parameter, known by its GUID.
    Public Class ExternalDefinition
        Inherits Definition

        Public Sub New(name As String, parameterType As ParameterType, guid As Guid)
            MyBase.New(name, parameterType)
            Me.GUID = guid
        End Sub

        Public ReadOnly Property GUID As Guid
    End Class

    ''' <summary>
    ''' A value stored as Double (internal units), Integer, String or ElementId, after its value's
    ''' type; Nothing stores as None.
    ''' </summary>
    Public Class Parameter
        Private storedValue As Object

        Public Sub New(definition As Definition, value As Object)
            Me.Definition = definition
            storedValue = value
            If TypeOf value Is Double Then
                StorageType = StorageType.Double
            ElseIf TypeOf value Is Integer Then
                StorageType = StorageType.Integer
            ElseIf TypeOf value Is String Then
                StorageType = StorageType.String
            ElseIf TypeOf value Is ElementId Then
                StorageType = StorageType.ElementId
            End If
        End Sub

        Public ReadOnly Property Definition As Definition
        Public ReadOnly Property StorageType As StorageType
        Public Property IsReadOnly As Boolean
        Public Property DisplayUnitType As DisplayUnitType
        Friend Property Element As Element

        Public ReadOnly Property IsShared As Boolean
            Get
                Return TypeOf Definition Is ExternalDefinition
            End Get
        End Property

        Public ReadOnly Property GUID As Guid
            Get
                Return DirectCast(Definition, ExternalDefinition).GUID
            End Get
        End Property

        Public Function AsDouble() As Double
            Return If(StorageType = StorageType.Double, CDbl(storedValue), 0)
        End Function

        Public Function AsInteger() As Integer
            Return If(StorageType = StorageType.Integer, CInt(storedValue), 0)
        End Function

        Public Function AsString() As String
            Return If(StorageType = StorageType.String, CStr(storedValue), Nothing)
        End Function

        ' An element id may also be stored as its whole number.
        Public Function AsElementId() As ElementId
            Select Case StorageType
                Case StorageType.ElementId
                    Return storedValue
                Case StorageType.Integer
                    Return New ElementId(storedValue)
                Case Else
                    Return ElementId.InvalidElementId
            End Select
        End Function

        ' A double shows in DisplayUnitType; left undefined, in internal units.
        Public Function AsValueString() As String
            ' Gives the bare converted number with all its digits, from the parameter's own
            ' DisplayUnitType; the host formats the value by the document's unit settings,
            ' rounding included.
            If StorageType = StorageType.Double Then Return UnitUtils.ConvertFromInternalUnits(storedValue, DisplayUnitType).ToString()
            Return storedValue?.ToString()
        End Function

        Public Function [Set](value As Double) As Boolean
            Return Store(StorageType.Double, value)
        End Function

        Public Function [Set](value As Integer) As Boolean
            Return Store(StorageType.Integer, value)
        End Function

        Public Function [Set](value As String) As Boolean
            Return Store(StorageType.String, value)
        End Function

        Public Function [Set](value As ElementId) As Boolean
            Return Store(StorageType.ElementId, value)
        End Function

        ' A value of another storage type, or a read-only parameter, is refused and left as it was.
        Private Function Store(kind As StorageType, value As Object) As Boolean
            Dim previous As Object = storedValue
            Element.Document.Modify(Sub() storedValue = previous)
            ' A read-only parameter returns False here, where the host throws an
            ' InvalidOperationException.
            If kind <> StorageType OrElse IsReadOnly Then Return False
            storedValue = value
            Return True
        End Function
    End Class

    Public MustInherit Class ElementFilter
        Public MustOverride Function PassesFilter(element As Element) As Boolean
    End Class

    Public Class ElementClassFilter
        Inherits ElementFilter

        Private ReadOnly type As Type

        Public Sub New(type As Type)
            Me.type = type
        End Sub

        Public Overrides Function PassesFilter(element As Element) As Boolean
            Return type.IsInstanceOfType(element)
        End Function
    End Class

    ''' <summary>
    ''' The document's elements; each filter narrows this collector itself and returns it.
    ''' </summary>
    Public Class FilteredElementCollector
        Implements IEnumerable(Of Element)

        Private selected As List(Of Element)

        ''' <summary>
        ''' Starts with every element of the document and can be enumerated with no filter applied;
        ''' the host throws when a collector is iterated before any filter is applied.
        ''' </summary>
        Public Sub New(document As Document)
            selected = document.AllElements.ToList()
        End Sub

        Public Function OfClass(type As Type) As FilteredElementCollector
            Return WherePasses(New ElementClassFilter(type))
        End Function

        Public Function OfCategory(category As BuiltInCategory) As FilteredElementCollector
            selected = selected.Where(Function(e) e.Category IsNot Nothing AndAlso e.Category.BuiltInCategory = category).ToList()
            Return Me
        End Function

        Public Function WherePasses(filter As ElementFilter) As FilteredElementCollector
            selected = selected.Where(AddressOf filter.PassesFilter).ToList()
            Return Me
        End Function

        Public Function ToElements() As IList(Of Element)
            Return selected.ToList()
        End Function

        Public Function GetEnumerator() As IEnumerator(Of Element) Implements IEnumerable(Of Element).GetEnumerator
            Return selected.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Interface IFamilyLoadOptions
        Function OnFamilyFound(familyInUse As Boolean, <Out()> ByRef overwriteParameterValues As Boolean) As Boolean
        Function OnSharedFamilyFound(sharedFamily As Family, familyInUse As Boolean, <Out()> ByRef source As FamilySource, <Out()> ByRef overwriteParameterValues As Boolean) As Boolean
    End Interface

    Public Class Reference
        Public Sub New(element As Element)
            ElementId = element.Id
        End Sub

        Public ReadOnly Property ElementId As ElementId
    End Class

    Public Class XYZ
        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub

        Public Shared ReadOnly Property BasisZ As XYZ = New XYZ(0, 0, 1)
        Public ReadOnly Property X As Double
        Public ReadOnly Property Y As Double
        Public ReadOnly Property Z As Double

        Public Function CrossProduct(v As XYZ) As XYZ
            Return New XYZ(Y * v.Z - Z * v.Y, Z * v.X - X * v.Z, X * v.Y - Y * v.X)
        End Function

        Public Function Normalize() As XYZ
            Dim length As Double = Math.Sqrt(X * X + Y * Y + Z * Z)
            Return New XYZ(X / length, Y / length, Z / length)
        End Function

        Public Function DistanceTo(p As XYZ) As Double
            Return Math.Sqrt((X - p.X) ^ 2 + (Y - p.Y) ^ 2 + (Z - p.Z) ^ 2)
        End Function

        Public Shared Operator -(a As XYZ, b As XYZ) As XYZ
            Return New XYZ(a.X - b.X, a.Y - b.Y, a.Z - b.Z)
        End Operator
    End Class

    ' A curve known by its two end points.
    Public Class Curve
        Private ReadOnly ends As XYZ()

        Public Sub New(start As XYZ, [end] As XYZ)
            ends = {start, [end]}
        End Sub

        Public Function GetEndPoint(index As Integer) As XYZ
            Return ends(index)
        End Function
    End Class

    Public Class Connector
        Public Property Origin As XYZ
    End Class

    Public Class ConnectorSet
        Inherits List(Of Connector)
    End Class

    Public Class Options
        Public Property ComputeReferences As Boolean
        Public Property IncludeNonVisibleObjects As Boolean
    End Class

    Public MustInherit Class GeometryObject
    End Class

    Public Class Point
        Inherits GeometryObject

        Public Sub New(reference As Reference)
            Me.Reference = reference
        End Sub

        Public ReadOnly Property Reference As Reference
    End Class

    Public Class GeometryElement
        Inherits ObjectModel.ReadOnlyCollection(Of GeometryObject)

        Friend Sub New(objects As IList(Of GeometryObject))
            MyBase.New(objects)
        End Sub
    End Class

End Namespace

Namespace Autodesk.Revit.DB.Mechanical

    Public Class Duct
        Inherits Element

        ' The host's French edition names the round duct's size "Diamètre".
        Public ReadOnly Property Diameter As Double
            Get
                ' The value is found by the parameter name Diamètre, so a duct without that
                ' parameter throws NullReferenceException here; the host reads the round duct's
                ' built-in diameter whatever the interface language.
                Return Parameter("Diamètre").AsDouble()
            End Get
        End Property
    End Class

    Public Class DuctType
        Inherits ElementType
    End Class

End Namespace
