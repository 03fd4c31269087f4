' STAND-IN for Aspose.Pdf (a paid library that needs a licence key): only the members the module calls.
Imports System.Collections.Generic

Namespace Aspose.Pdf

    Public Enum AlignmentType
        Left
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
    End Class

End Namespace
