' STAND-IN for Aspose.Pdf (a paid library that needs a licence key): only the members the module calls.
' A table is a stack of rows; the cells of a row share the width of the page between its margins.
Imports System.Collections.Generic

Namespace Aspose.Pdf

    Public Enum AlignmentType
        Left
        Center
        Right
    End Enum

    Public Class Color
        Public ReadOnly Property Html As String
        Public Sub New(ByVal color As String)
            Html = color
        End Sub
    End Class

    Public Class TextInfo
        Public Property Color As Color
        Public Property FontName As String
        Public Property FontSize As Single
        Public Property Alignment As AlignmentType
        Public Property IsUnderline As Boolean
    End Class

    Public Class Cell
        Public ReadOnly Property Text As String
        Public Property DefaultCellTextInfo As TextInfo
        Public Sub New(ByVal text As String)
            Me.Text = text
        End Sub
    End Class

    Public Class Cells
        Inherits List(Of Cell)
        Public Overloads Function Add(ByVal text As String) As Cell
            Dim c As New Cell(text)
            MyBase.Add(c)
            Return c
        End Function
    End Class

    Public Class Row
        Public ReadOnly Property Cells As New Cells
        ''' <summary>Height in points; 0 lets the row take the height of its tallest cell.</summary>
        Public Property FixedRowHeight As Single
    End Class

    Public Class Rows
        Inherits List(Of Row)
        Public Overloads Function Add() As Row
            Dim r As New Row
            MyBase.Add(r)
            Return r
        End Function
    End Class

    Public Class Table
        Public ReadOnly Property Rows As New Rows
    End Class

End Namespace
