' STAND-IN for Aspose.Pdf (a paid library that needs a licence key): only the members the module calls.
' The document is drawn with PDFsharp 6.2.4 (MIT) on US Letter pages; fonts come from DejaVuFontResolver.
Imports System.Collections.Generic
Imports System.IO
Imports System.Web
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

Namespace Aspose.Pdf

    Public Enum SaveType
        OpenInBrowser
    End Enum

    ''' <summary>
    ''' Aspose.Pdf lets a section's Paragraphs hold text, images and other paragraph kinds, but this
    ''' stub accepts and lays out tables only.
    ''' </summary>
    Public Class Paragraphs
        Inherits List(Of Table)
    End Class

    Public Class Section
        ''' <summary>Physical path of an image (jpg, png or gif) stretched over each page of the section.</summary>
        Public Property BackgroundImageFile As String
        Public Property IsLandscape As Boolean
        Public ReadOnly Property Paragraphs As New Paragraphs
    End Class

    Public Class Sections
        Inherits List(Of Section)
        Public Overloads Function Add() As Section
            Dim s As New Section
            MyBase.Add(s)
            Return s
        End Function
    End Class

    Public Class Pdf
        Private Const PAGE_SHORT_SIDE As Double = 612   ' US Letter, in points
        Private Const PAGE_LONG_SIDE As Double = 792
        Private Const MARGIN As Double = 72

        Public ReadOnly Property Sections As New Sections

        ''' <summary>Sends the document as the whole response: inline for OpenInBrowser.</summary>
        Public Sub Save(ByVal fileName As String, ByVal saveType As SaveType, ByVal response As HttpResponse)
            Dim bytes As Byte() = Render()
            response.Clear()
            response.ContentType = "application/pdf"
            response.AddHeader("Content-Disposition", "inline; filename=" & fileName)
            response.BinaryWrite(bytes)
        End Sub

        Private Function Render() As Byte()
            DejaVuFontResolver.Register()
            Using doc As New PdfDocument()
                For Each sec As Section In Sections
                    RenderSection(doc, sec)
                Next
                If doc.PageCount = 0 Then doc.AddPage()
                Using ms As New MemoryStream()
                    doc.Save(ms, False)
                    Return ms.ToArray()
                End Using
            End Using
        End Function

        Private Sub RenderSection(ByVal doc As PdfDocument, ByVal sec As Section)
            Dim background As XImage = Nothing
            If Not String.IsNullOrEmpty(sec.BackgroundImageFile) Then background = LoadImage(sec.BackgroundImageFile)
            Dim gfx As XGraphics = Nothing
            Dim pageW, pageH, y As Double
            Dim newPage = Sub()
                              If gfx IsNot Nothing Then gfx.Dispose()
                              Dim page As PdfPage = doc.AddPage()
                              pageW = If(sec.IsLandscape, PAGE_LONG_SIDE, PAGE_SHORT_SIDE)
                              pageH = If(sec.IsLandscape, PAGE_SHORT_SIDE, PAGE_LONG_SIDE)
                              page.Width = XUnit.FromPoint(pageW)
                              page.Height = XUnit.FromPoint(pageH)
                              gfx = XGraphics.FromPdfPage(page)
                              If background IsNot Nothing Then gfx.DrawImage(background, 0, 0, pageW, pageH)
                              y = MARGIN
                          End Sub
            newPage()
            For Each tbl As Table In sec.Paragraphs
                For Each r As Row In tbl.Rows
                    Dim cellW As Double = (pageW - 2 * MARGIN) / Math.Max(1, r.Cells.Count)
                    Dim laidOut As New List(Of List(Of String))
                    Dim h As Double = 0
                    For Each c As Cell In r.Cells
                        Dim lines As List(Of String) = WrapText(gfx, c.Text, FontOf(c), cellW)
                        laidOut.Add(lines)
                        h = Math.Max(h, lines.Count * FontOf(c).GetHeight())
                    Next
                    If r.FixedRowHeight > 0 Then h = r.FixedRowHeight
                    If y + h > pageH - MARGIN AndAlso y > MARGIN Then newPage()
                    For i As Integer = 0 To r.Cells.Count - 1
                        Dim c As Cell = r.Cells(i)
                        Dim font As XFont = FontOf(c)
                        Dim brush As New XSolidBrush(ColorOf(c))
                        Dim x As Double = MARGIN + i * cellW
                        Dim lineY As Double = y
                        For Each line As String In laidOut(i)
                            gfx.DrawString(line, font, brush, New XRect(x, lineY, cellW, font.GetHeight()), FormatOf(c))
                            lineY += font.GetHeight()
                        Next
                    Next
                    y += h
                Next
            Next
            gfx.Dispose()
        End Sub

        Private Shared Function FontOf(ByVal c As Cell) As XFont
            Dim ti As TextInfo = If(c.DefaultCellTextInfo, New TextInfo With {.FontName = "Arial", .FontSize = 12})
            Dim style As XFontStyleEx = If(ti.IsUnderline, XFontStyleEx.Underline, XFontStyleEx.Regular)
            Return New XFont(If(String.IsNullOrEmpty(ti.FontName), "Arial", ti.FontName), If(ti.FontSize > 0, ti.FontSize, 12), style)
        End Function

        Private Shared Function ColorOf(ByVal c As Cell) As XColor
            Dim html As String = Nothing
            If c.DefaultCellTextInfo IsNot Nothing AndAlso c.DefaultCellTextInfo.Color IsNot Nothing Then html = c.DefaultCellTextInfo.Color.Html
            If html Is Nothing OrElse Not html.StartsWith("#") OrElse html.Length <> 7 Then Return XColors.Black
            Return XColor.FromArgb(Convert.ToInt32(html.Substring(1, 2), 16), Convert.ToInt32(html.Substring(3, 2), 16), Convert.ToInt32(html.Substring(5, 2), 16))
        End Function

        Private Shared Function FormatOf(ByVal c As Cell) As XStringFormat
            Dim a As AlignmentType = If(c.DefaultCellTextInfo Is Nothing, AlignmentType.Left, c.DefaultCellTextInfo.Alignment)
            Select Case a
                Case AlignmentType.Center : Return XStringFormats.TopCenter
                Case AlignmentType.Right : Return XStringFormats.TopRight
                Case Else : Return XStringFormats.TopLeft
            End Select
        End Function

        ''' <summary>Breaks the text into lines at spaces (and at line breaks) so each fits the width.</summary>
        Private Shared Function WrapText(ByVal gfx As XGraphics, ByVal text As String, ByVal font As XFont, ByVal width As Double) As List(Of String)
            Dim lines As New List(Of String)
            For Each para As String In If(text, "").Replace(vbCrLf, vbLf).Split(ChrW(10))
                Dim line As String = ""
                For Each word As String In para.Split(" "c)
                    Dim candidate As String = If(line.Length = 0, word, line & " " & word)
                    If line.Length > 0 AndAlso gfx.MeasureString(candidate, font).Width > width Then
                        lines.Add(line)
                        line = word
                    Else
                        line = candidate
                    End If
                Next
                lines.Add(line)
            Next
            Return lines
        End Function

        ''' <summary>JPEG and PNG go straight to PDFsharp; a GIF is turned into PNG first.</summary>
        Private Shared Function LoadImage(ByVal path As String) As XImage
            If System.IO.Path.GetExtension(path).ToLowerInvariant() = ".gif" Then
                Dim ms As New MemoryStream()
                Using bmp As New System.Drawing.Bitmap(path)
                    bmp.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                End Using
                ms.Position = 0
                Return XImage.FromStream(ms)
            End If
            Return XImage.FromFile(path)
        End Function
    End Class

    ''' <summary>
    ''' Gives PDFsharp the DejaVu fonts of Debian's fonts-dejavu-core: Arial, Helvetica, Verdana and any other
    ''' family map to DejaVu Sans, Times-like families to DejaVu Serif, Courier-like ones to DejaVu Sans Mono.
    ''' Bold uses the Bold file; italic is simulated.
    ''' </summary>
    Public Class DejaVuFontResolver
        Implements IFontResolver

        Private Const FONT_DIR As String = "/usr/share/fonts/truetype/dejavu/"
        Private Shared ReadOnly registerLock As New Object

        Public Shared Sub Register()
            SyncLock registerLock
                If GlobalFontSettings.FontResolver Is Nothing Then GlobalFontSettings.FontResolver = New DejaVuFontResolver()
            End SyncLock
        End Sub

        Public Function ResolveTypeface(ByVal familyName As String, ByVal isBold As Boolean, ByVal isItalic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Dim f As String = familyName.ToLowerInvariant()
            Dim face As String = "DejaVuSans"
            If f.Contains("times") OrElse f.Contains("serif") AndAlso Not f.Contains("sans") OrElse f.Contains("georgia") Then face = "DejaVuSerif"
            If f.Contains("courier") OrElse f.Contains("mono") Then face = "DejaVuSansMono"
            If isBold Then face &= "-Bold"
            Return New FontResolverInfo(face, False, isItalic)
        End Function

        Public Function GetFont(ByVal faceName As String) As Byte() Implements IFontResolver.GetFont
            Return File.ReadAllBytes(FONT_DIR & faceName & ".ttf")
        End Function
    End Class

End Namespace
