' Stand-in for Microsoft Excel: drawing objects, controls, charts and pivot tables. ClosedXML has no
' model for them, so the collections that would hold them are always empty (never Nothing) and the
' element types are abstract: no instance of them ever exists here.

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>A collection that ClosedXML cannot fill: it counts and yields nothing.</summary>
    Public MustInherit Class NoItems
        Inherits Items(Of Object)

        Friend Sub New()
        End Sub

        Friend Overrides Function All() As List(Of Object)
            Return New List(Of Object)
        End Function
    End Class

    ''' <summary>The drawing objects of a sheet or chart: none here.</summary>
    Public Class Shapes
        Inherits NoItems
    End Class

    ''' <summary>The OLE and ActiveX controls of a sheet or chart: none here.</summary>
    Public Class OLEObjects
        Inherits NoItems
    End Class

    ''' <summary>The charts embedded in a sheet: none here.</summary>
    Public Class ChartObjects
        Inherits NoItems
    End Class

    ''' <summary>The pivot tables of a sheet: none here.</summary>
    Public Class PivotTables
        Inherits NoItems
    End Class

    Public MustInherit Class GroupShapes
        Implements IEnumerable
        Public MustOverride ReadOnly Property Count As Integer
        Public MustOverride Function Item(Index As Object) As Shape
        Public MustOverride Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
    End Class

    Public MustInherit Class OLEObject
        Public MustOverride Property Name As String
        Public MustOverride ReadOnly Property progID As String
        Public MustOverride ReadOnly Property [Object] As Object
    End Class

    Public MustInherit Class ChartObject
        Public MustOverride ReadOnly Property Chart As Chart
    End Class

    Public MustInherit Class Chart
        Public MustOverride Property Name As String
        Public MustOverride Property Visible As XlSheetVisibility
        Public MustOverride ReadOnly Property ChartTitle As ChartTitle
        Public MustOverride Function Axes(Optional Type As Object = Nothing, Optional AxisGroup As XlAxisGroup = XlAxisGroup.xlPrimary) As Object
        Public MustOverride ReadOnly Property Shapes As Shapes
        Public MustOverride Function OLEObjects(Optional Index As Object = Nothing) As Object
        Public MustOverride ReadOnly Property PageSetup As PageSetup
    End Class

    Public MustInherit Class ChartTitle
        Public MustOverride Property Text As String
    End Class

    Public MustInherit Class Axis
        Public MustOverride ReadOnly Property AxisTitle As AxisTitle
    End Class

    Public MustInherit Class AxisTitle
        Public MustOverride Property Text As String
    End Class

    Public MustInherit Class PivotTable
        Public MustOverride ReadOnly Property SourceData As Object
        Public MustOverride ReadOnly Property TableRange1 As Range
        Public MustOverride ReadOnly Property PageRange As Range
    End Class

    Public MustInherit Class ListObject
    End Class

End Namespace
