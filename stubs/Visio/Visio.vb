' Stand-in for Microsoft.Office.Interop.Visio (Visio is a host program that cannot run here).
' It holds exactly the types and members that CUtility uses, plus the plain ways to build a small
' document in memory: a document has pages, a page has shapes and a page sheet, a shape has named cells.

Public Enum VisSectionIndices As Short
    visSectionUser = 242
    visSectionProp = 243
End Enum

Public Enum VisShapeTypes As Short
    visTypePage = 1
    visTypeGroup = 2
    visTypeShape = 3
End Enum

Public Class Cell
    Public Property Formula As String = ""
    Public Property FormulaU As String
        Get
            Return Formula
        End Get
        Set(value As String)
            Formula = value
        End Set
    End Property
End Class

Public Interface IVShape
    ReadOnly Property Type As Short
    Function CellExistsU(localeIndependentCellName As String, fExistsLocally As Short) As Short
End Interface

Public Class Shape
    Implements IVShape
    Private ReadOnly mCells As New Dictionary(Of String, Cell)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(nameU As String, type As Short)
        Me.NameU = nameU
        mType = type
    End Sub

    Public Property NameU As String
    Private ReadOnly mType As Short

    Public ReadOnly Property Type As Short Implements IVShape.Type
        Get
            Return mType
        End Get
    End Property

    ''' <summary>-1 when the cell exists, 0 when not.</summary>
    Public Function CellExistsU(localeIndependentCellName As String, fExistsLocally As Short) As Short Implements IVShape.CellExistsU
        Return If(mCells.ContainsKey(localeIndependentCellName), CShort(-1), CShort(0))
    End Function

    Public Function AddNamedRow(section As Short, rowName As String, rowTag As Short) As Short
        Dim prefix As String = If(section = VisSectionIndices.visSectionProp, "Prop.", "User.")
        If Not mCells.ContainsKey(prefix & rowName) Then mCells.Add(prefix & rowName, New Cell())
        Return CShort(mCells.Count - 1)
    End Function

    Public ReadOnly Property Cells(localeSpecificCellName As String) As Cell
        Get
            If Not mCells.ContainsKey(localeSpecificCellName) Then Throw New ArgumentException("Unexpected end of file. No such cell: " & localeSpecificCellName)
            Return mCells(localeSpecificCellName)
        End Get
    End Property
End Class

Public Class Shapes
    Inherits List(Of Shape)
End Class

Public Class Page
    Public ReadOnly Property Shapes As New Shapes()
    Public ReadOnly Property PageSheet As New Shape("ThePage", VisShapeTypes.visTypePage)
End Class

Public Class Pages
    Implements IEnumerable
    Private ReadOnly mPages As New List(Of Page)

    Public Function Add() As Page
        Dim p As New Page()
        mPages.Add(p)
        Return p
    End Function

    ''' <summary>One-based, as in Visio.</summary>
    Public ReadOnly Property Item(index As Object) As Page
        Get
            Return mPages(CInt(index) - 1)
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mPages.GetEnumerator()
    End Function
End Class

Public Class Document
    Public ReadOnly Property Pages As New Pages()
End Class
