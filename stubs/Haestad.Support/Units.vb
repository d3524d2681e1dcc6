' Stand-in for the outside unit library Haestad.Support.dll (namespace Haestad.Support.Units), which
' can't be had here: a few everyday dimensions, each unit given by its size in the dimension's base
' unit, with only the members that the unit converter calls.
Imports System.Collections

Namespace Units

Public Class UnitConversionManager
    Private Shared ReadOnly m_current As New UnitConversionManager()

    Public Shared ReadOnly Property Current() As UnitConversionManager
        Get
            Return m_current
        End Get
    End Property

    Public Function AvailableDimensions() As IList
        Return Dimension.All
    End Function
End Class

Public Class Dimension
    Friend Shared ReadOnly All As ArrayList = CreateAll()
    Private ReadOnly m_label As String
    Private ReadOnly m_enumValue As Integer
    Friend ReadOnly Units As New ArrayList()

    Private Sub New(ByVal label As String, ByVal enumValue As Integer)
        m_label = label
        m_enumValue = enumValue
    End Sub

    Private Shared Function CreateAll() As ArrayList
        Const metre As Double = 1, inch As Double = 0.0254, foot As Double = 12 * inch
        Const mile As Double = 5280 * foot, kilogram As Double = 1, pound As Double = 0.45359237
        Const gravity As Double = 9.80665
        Dim all As New ArrayList()
        all.Add(New Dimension("Length", 0).AddUnit("metre", metre).AddUnit("centimetre", metre / 100) _
            .AddUnit("kilometre", 1000 * metre).AddUnit("inch", inch).AddUnit("foot", foot).AddUnit("mile", mile))
        all.Add(New Dimension("Area", 1).AddUnit("square metre", metre * metre) _
            .AddUnit("hectare", 10000 * metre * metre).AddUnit("square foot", foot * foot) _
            .AddUnit("acre", 43560 * foot * foot))
        all.Add(New Dimension("Volume", 2).AddUnit("cubic metre", metre ^ 3).AddUnit("litre", metre ^ 3 / 1000) _
            .AddUnit("cubic foot", foot ^ 3).AddUnit("US gallon", 231 * inch ^ 3))
        all.Add(New Dimension("Mass", 3).AddUnit("kilogram", kilogram).AddUnit("gram", kilogram / 1000) _
            .AddUnit("tonne", 1000 * kilogram).AddUnit("pound", pound))
        all.Add(New Dimension("Pressure", 4).AddUnit("pascal", 1).AddUnit("kilopascal", 1000).AddUnit("bar", 100000) _
            .AddUnit("pound per square inch", pound * gravity / (inch * inch)))
        all.Add(New Dimension("Internal #Scale", 5).AddUnit("unit", 1))
        Return all
    End Function

    Private Function AddUnit(ByVal label As String, ByVal size As Double) As Dimension
        Units.Add(New Unit(label, Units.Count, size))
        Return Me
    End Function

    Public Shared Function FromEnum(ByVal value As Integer) As Dimension
        For Each [dim] As Dimension In All
            If [dim].EnumValue = value Then Return [dim]
        Next
        Throw New ArgumentOutOfRangeException("value", value, "No such dimension.")
    End Function

    Public ReadOnly Property Label() As String
        Get
            Return m_label
        End Get
    End Property

    Public ReadOnly Property EnumValue() As Integer
        Get
            Return m_enumValue
        End Get
    End Property

    Public ReadOnly Property AvailableUnitsSorted() As IList
        Get
            Dim sorted As New ArrayList(Units)
            sorted.Sort(New UnitLabelComparer())
            Return sorted
        End Get
    End Property

    Private Class UnitLabelComparer
        Implements IComparer

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Return String.Compare(CType(x, Unit).Label, CType(y, Unit).Label, StringComparison.CurrentCulture)
        End Function
    End Class
End Class

Public Class Unit
    Private ReadOnly m_label As String
    Private ReadOnly m_enumValue As Integer
    ' The size of one of this unit in the dimension's base unit.
    Private ReadOnly m_size As Double

    Friend Sub New(ByVal label As String, ByVal enumValue As Integer, ByVal size As Double)
        m_label = label
        m_enumValue = enumValue
        m_size = size
    End Sub

    Public Shared Function FromDimensionEnum(ByVal dimension As Dimension, ByVal value As Integer) As Unit
        For Each unit As Unit In dimension.Units
            If unit.EnumValue = value Then Return unit
        Next
        Throw New ArgumentOutOfRangeException("value", value, "No such unit in " & dimension.Label & ".")
    End Function

    Public ReadOnly Property Label() As String
        Get
            Return m_label
        End Get
    End Property

    Public ReadOnly Property EnumValue() As Integer
        Get
            Return m_enumValue
        End Get
    End Property

    ''' <summary>How many target units make one of this unit.</summary>
    Public Function ConversionFactor(ByVal target As Unit) As Double
        Return m_size / target.m_size
    End Function

    ''' <summary>A value given in the source unit, in this unit.</summary>
    Public Function ConvertFrom(ByVal value As Double, ByVal source As Unit) As Double
        Return value * source.ConversionFactor(Me)
    End Function
End Class

End Namespace
