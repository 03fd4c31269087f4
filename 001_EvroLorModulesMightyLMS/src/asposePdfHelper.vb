' Builds Aspose.Pdf table cells that all carry the same kind of text styling. The shorter
' addTableRowCell overloads each pass their arguments on to a longer one, filling in Arial, the
' colour "#000000", left alignment and no underline where the caller gave none. Only the longest
' overload does the work: it builds a TextInfo, appends a cell holding the text to the given row,
' and sets that style as the cell's default text info.
Imports System.Web
Imports Aspose.Pdf

Public Class asposePdfHelper

#Region "Constants"

    Public Const ASPOSE_LICENSE_FILE_PATH As String = "~/bin/"
    Public Const ASPOSE_LICENSE_FILE_NAME As String = "Aspose.Pdf.lic"

    Public Const NBSP As String = "#$NBS"

#End Region

#Region "Cells"

    Public Shared Function addTableRowCell(ByVal row As Row, ByVal text As String, ByVal fontSize As Single) As Cell
        Return addTableRowCell(row, text, "Arial", fontSize, "#000000", AlignmentType.Left)
    End Function

    Public Shared Function addTableRowCell(ByVal row As Row, ByVal text As String, ByVal fontSize As Single, _
                                    ByVal alignment As AlignmentType) As Cell
        Return addTableRowCell(row, text, "Arial", fontSize, "#000000", alignment)
    End Function

    Public Shared Function addTableRowCell(ByVal row As Row, ByVal text As String, ByVal fontName As String, _
                                    ByVal fontSize As Single, ByVal color As String, ByVal alignment As AlignmentType) As Cell
        Return addTableRowCell(row, text, fontName, fontSize, color, alignment, False)
    End Function

    Public Shared Function addTableRowCell(ByVal row As Row, ByVal text As String, ByVal fontName As String, _
                                    ByVal fontSize As Single, ByVal color As String, ByVal alignment As AlignmentType, _
                                    ByVal isUnderline As Boolean) As Cell
        Dim textInfo1 As New TextInfo
        ' The colour comes from the caller as a string such as "#000000", which the defaulting
        ' overloads pass in, and is turned into an Aspose colour here.
        textInfo1.Color = New Aspose.Pdf.Color(color)
        textInfo1.FontName = fontName
        textInfo1.FontSize = fontSize
        textInfo1.Alignment = alignment
        textInfo1.IsUnderline = isUnderline

        ' The cell is appended to the row before its style is attached, so the returned cell is
        ' already part of the row and the caller can change it further.
        Dim cell1 As Cell = row.Cells.Add(text)
        cell1.DefaultCellTextInfo = textInfo1

        Return cell1
    End Function

#End Region


End Class
