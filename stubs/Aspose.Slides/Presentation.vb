' Stand-in for the Aspose.Slides library (a paid licence), with only the members that PPT.vb calls.
' It reads a .pptx for real; GetThumbnail stands in for a renderer and draws the slide's text on
' white. A binary .ppt is not a zip, so opening one throws.
Imports System.IO
Imports System.IO.Compression

Public Class Presentation
    Implements IDisposable

    Private Shared ReadOnly P As XNamespace = "http://schemas.openxmlformats.org/presentationml/2006/main"
    Private Shared ReadOnly A As XNamespace = "http://schemas.openxmlformats.org/drawingml/2006/main"
    Private Shared ReadOnly R As XNamespace = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"

    Public ReadOnly Property Slides As New List(Of Slide)

    Public ReadOnly Property SlideSize As New SlideSize

    Public Sub New(fileName As String)
        Using zip = ZipFile.OpenRead(fileName)
            Dim pres = XDocument.Load(zip.GetEntry("ppt/presentation.xml").Open()).Root
            Dim sz = pres.Element(P + "sldSz")
            SlideSize.Size = New SizeF(CLng(sz.Attribute("cx")) / 12700.0F, CLng(sz.Attribute("cy")) / 12700.0F)
            Dim rels = XDocument.Load(zip.GetEntry("ppt/_rels/presentation.xml.rels").Open()).Root.Elements()
            For Each id In pres.Element(P + "sldIdLst").Elements(P + "sldId")
                Dim target = rels.First(Function(x) x.Attribute("Id").Value = id.Attribute(R + "id").Value).Attribute("Target").Value
                Dim slideXml = XDocument.Load(zip.GetEntry(If(target.StartsWith("/"), target.Substring(1), "ppt/" & target)).Open()).Root
                Slides.Add(New Slide With {
                    .Hidden = slideXml.Attribute("show")?.Value = "0",
                    .Text = String.Join(vbCrLf, slideXml.Descendants(A + "p").Select(Function(x) String.Concat(x.Descendants(A + "t").Select(Function(t) t.Value))))
                })
            Next
        End Using
    End Sub

    ''' <summary>
    ''' The file is read whole and closed in New, so nothing is held here.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

Public Class SlideSize
    Public Property Size As SizeF
End Class

Public Class Slide

    Public Property Hidden As Boolean

    Friend Property Text As String

    ''' <summary>
    ''' A white bitmap of exactly the asked size with the slide's text on it; the caller disposes it.
    ''' </summary>
    Public Function GetThumbnail(size As Size) As Bitmap
        Dim bmp As New Bitmap(size.Width, size.Height)
        Using g = Graphics.FromImage(bmp), f As New Font(FontFamily.GenericSansSerif, Math.Max(1, size.Height / 10.0F), GraphicsUnit.Pixel)
            g.Clear(Color.White)
            g.DrawString(Text, f, Brushes.Black, New RectangleF(0, 0, size.Width, size.Height))
        End Using
        Return bmp
    End Function
End Class
