Imports System.IO.Compression
Imports pptToImage

''' <summary>
''' Each test builds .pptx files under its own random temp folder, with in, in\sub and out. It runs
''' the piecing through PPT, PreviewForm or ProgressForm and checks the saved .jpg names, the sheet
''' sizes and the recorded callbacks. xUnit makes a new instance per test, so Dispose removes only
''' that test's folder tree.
''' </summary>
Public Class PPTTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly inDir As String = Path.Combine(dir, "in")
    Private ReadOnly outDir As String = Path.Combine(dir, "out")
    Private ReadOnly events As New List(Of String)

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(inDir, "sub"))
        Directory.CreateDirectory(outDir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>
    ''' Writes a .pptx of 960x540 pt slides into the input folder; the slide numbers in hidden get show="0".
    ''' </summary>
    Private Sub makePptx(name As String, count As Integer, ParamArray hidden As Integer())
        Const ns = "xmlns:p=""http://schemas.openxmlformats.org/presentationml/2006/main"" xmlns:a=""http://schemas.openxmlformats.org/drawingml/2006/main"" xmlns:r=""http://schemas.openxmlformats.org/officeDocument/2006/relationships"""
        Using zip = ZipFile.Open(Path.Combine(inDir, name), ZipArchiveMode.Create)
            Dim ids = "", rels = ""
            For i = 1 To count
                ' Slide ids start at 256, and each r:id names the relationship whose Target,
                ' relative to ppt/, points at that slide's part.
                ids &= $"<p:sldId id=""{255 + i}"" r:id=""rId{i}""/>"
                rels &= $"<Relationship Id=""rId{i}"" Target=""slides/slide{i}.xml""/>"
                write(zip, $"ppt/slides/slide{i}.xml", $"<p:sld {ns}{If(hidden.Contains(i), " show=""0""", "")}><p:cSld><p:spTree><p:sp><p:txBody><a:p><a:r><a:t>Slide {i}</a:t></a:r></a:p></p:txBody></p:sp></p:spTree></p:cSld></p:sld>")
            Next
            ' 12192000 x 6858000 EMU, which Presentation divides by 12700 into 960 x 540 pt.
            write(zip, "ppt/presentation.xml", $"<p:presentation {ns}><p:sldIdLst>{ids}</p:sldIdLst><p:sldSz cx=""12192000"" cy=""6858000""/></p:presentation>")
            write(zip, "ppt/_rels/presentation.xml.rels", $"<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships"">{rels}</Relationships>")
        End Using
    End Sub

    Private Shared Sub write(zip As ZipArchive, entry As String, text As String)
        ' Disposing the writer closes the entry, and that must happen before the next CreateEntry
        ' because a zip in Create mode allows one open entry at a time.
        Using w As New StreamWriter(zip.CreateEntry(entry).Open())
            w.Write(text)
        End Using
    End Sub

    ''' <summary>
    ''' Runs CreatePiecing on the input folder, recording every callback as "type sum count"; the
    ''' callback answers stopAt(event) = False to go on.
    ''' </summary>
    Private Sub run(ps As PiecingSetting, Optional stopAt As Func(Of String, Boolean) = Nothing)
        ps.FileFolder = inDir
        ' The callback returns True to go on, which it always does when stopAt is Nothing.
        Call New PPT().CreatePiecing(ps, Function(pt, sum, c, img)
                                             Dim ev = $"{pt} {sum} {c}"
                                             events.Add(ev)
                                             Return stopAt Is Nothing OrElse Not stopAt(ev)
                                         End Function)
    End Sub

    Private Function saved(folder As String) As String()
        ' Ordinal order keeps the expected arrays fixed: "deck-1.jpg" sorts before "deck.jpg"
        ' because '-' comes before '.'.
        Return Directory.GetFiles(folder, "*.jpg").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray()
    End Function

    Private Function sheet(name As String) As Bitmap
        ' Image.FromFile holds the file open. Copying into a new Bitmap lets Using release the
        ' file, so Dispose can delete the folder.
        Using img = Image.FromFile(Path.Combine(outDir, name))
            Return New Bitmap(img)
        End Using
    End Function

    <Fact>
    Public Sub CreatesOneSheetPerFileUnderTheFolderAndItsSubfolders()
        makePptx("deck.pptx", 9)
        makePptx("sub/other.pptx", 3)
        run(New PiecingSetting With {.SaveFolder = outDir})
        Assert.Equal({"deck.jpg", "other.jpg"}, saved(outDir))
        ' The asserted sizes fit 162x91 slots in 6 columns with margins and spacing of 4: the
        ' width is 4 + 6 * 162 + 5 * 4 + 4 = 1000. Nine slides make two rows, 4 + 91 + 4 + 91 + 4
        ' = 194, and three slides make one row, 99.
        Assert.Equal(New Size(1000, 194), sheet("deck.jpg").Size)
        Assert.Equal(New Size(1000, 99), sheet("other.jpg").Size)
        Assert.Equal(12, events.Where(Function(e) e.StartsWith("Slide")).Count())
        Assert.Contains("Slide 9 9", events)
        ' In the File events, sum is the number of files found (2) and count is the file's
        ' position. The events are sorted because the order of the two files is not asserted.
        Assert.Equal({"File 2 1", "File 2 2", "Finished 0 0"}, events.Where(Function(e) Not e.StartsWith("Slide")).OrderBy(Function(e) e))
        ' A sheet that cannot be saved ends the run with its error.
        Assert.ThrowsAny(Of Exception)(Sub() run(New PiecingSetting With {.SaveFolder = Path.Combine(dir, "missing")}))
    End Sub

    <Fact>
    Public Sub WithoutSaveFolderWritesBesideTheSourceByPatternAndNeverOverwrites()
        makePptx("sub/deck.pptx", 2)
        ' With no SaveFolder, the sheet goes into the source's own folder, and %名称% becomes the
        ' source's base name. The second run adds -1 instead of overwriting.
        Dim ps As New PiecingSetting With {.FileName = "拼图-%名称%"}
        run(ps)
        run(ps)
        Assert.Equal({"拼图-deck-1.jpg", "拼图-deck.jpg"}, saved(Path.Combine(inDir, "sub")))
    End Sub

    <Theory>
    <InlineData("Slide 3 2")>
    <InlineData("File 1 1")>
    Public Sub ACallbackThatReturnsFalseStopsTheRunSavesNothingMoreAndStillFinishes(stopEvent As String)
        makePptx("deck.pptx", 3)
        ' Whether it stops on the second of three slides or on the only file's event, the run
        ' saves no sheet, and Finished still follows the stopping event.
        run(New PiecingSetting With {.SaveFolder = outDir}, Function(e) e = stopEvent)
        Assert.Empty(saved(outDir))
        Assert.Equal({stopEvent, "Finished 0 0"}, events.Skip(events.Count - 2))
    End Sub

    <Fact>
    Public Sub SettingsRoundTripThroughSerializeObject()
        Dim ps As New PiecingSetting With {.FileFolder = "a", .PiecingType = 2, .BlankColor = Color.Blue, .DisplayHide = False}
        Dim back = SerializeObject.Deserialize(Of PiecingSetting)(SerializeObject.Serialize(ps))
        Assert.Equal({"a", "2", Color.Blue.ToString(), "False"}, {back.FileFolder, back.PiecingType.ToString(), back.BlankColor.ToString(), back.DisplayHide.ToString()})
        Assert.Null(SerializeObject.Deserialize(Of PiecingSetting)({1, 2, 3}))
    End Sub

    ''' <summary>
    ''' 6 columns of 162x91 slots; layout 1 with two columns falls back to the plain grid of 494x278 slots.
    ''' </summary>
    <Theory>
    <InlineData(0, 6, 3, 99)>
    <InlineData(1, 6, 3, 194)>
    <InlineData(1, 6, 10, 289)>
    <InlineData(2, 6, 1, 565)>
    <InlineData(2, 6, 3, 660)>
    <InlineData(1, 2, 3, 568)>
    Public Sub LayoutsGiveTheirSheetHeight(type As Integer, columns As Integer, slides As Integer, height As Integer)
        ' Layout 0 puts 3 slides in one row, 99. Layout 1 puts 3 slides in two rows, 194, and 10
        ' slides in three, 4 + 3 * 91 + 2 * 4 + 4 = 289. Layout 2 with three slides is 95 higher
        ' than with one, which is one 91-pixel row plus 4. Two 494x278 columns give 4 + 494 + 4 +
        ' 494 + 4 = 1000 wide and 568 high for two rows.
        makePptx("deck.pptx", slides)
        run(New PiecingSetting With {.SaveFolder = outDir, .PiecingType = type, .RowImageCount = columns})
        Assert.Equal(New Size(1000, height), sheet("deck.jpg").Size)
    End Sub

    <Theory>
    <InlineData(1, "deck.jpg", 6)>
    <InlineData(2, "deck-1.jpg,deck.jpg", 12)>
    Public Sub PiecingMaxCountLimitsTheSheetsAndLeavesLaterSlidesOut(maxCount As Integer, sheets As String, drawn As Integer)
        makePptx("deck.pptx", 20)
        ' With PiecingMaxHeight 100, a sheet holds one row of six, since one row is 99 and two
        ' rows are 194. MaxCount 1 saves slides 1 to 6, and MaxCount 2 adds deck-1.jpg with slides
        ' 7 to 12. The other 8 of the 20 slides are never drawn.
        run(New PiecingSetting With {.SaveFolder = outDir, .PiecingMaxHeight = 100, .PiecingMaxCount = maxCount})
        Assert.Equal(sheets, String.Join(",", saved(outDir)))
        Assert.Equal(drawn, events.Where(Function(e) e.StartsWith("Slide")).Count())
    End Sub

    <Theory>
    <InlineData(True, "Slide 7 1,Slide 7 2,Slide 7 3,Slide 7 4,Slide 7 5,Slide 7 6,Slide 7 7", 194)>
    <InlineData(False, "Slide 7 1,Slide 7 3,Slide 7 4,Slide 7 5,Slide 7 6,Slide 7 7", 99)>
    Public Sub HiddenSlidesAreShownOrSkipped(displayHide As Boolean, slides As String, height As Integer)
        makePptx("deck.pptx", 7, 2)
        ' Slide 2 is hidden. Shown, the 7 slides need two rows, 194; skipped, the 6 others fill
        ' one row, 99. The events keep sum 7 and each slide's own number, so skipping leaves a gap
        ' at 2 rather than renumbering.
        run(New PiecingSetting With {.SaveFolder = outDir, .DisplayHide = displayHide})
        Assert.Equal(slides, String.Join(",", events.Where(Function(e) e.StartsWith("Slide"))))
        Assert.Equal(height, sheet("deck.jpg").Height)
    End Sub

    ''' <summary>
    ''' Cell 5 of the single row is unused with three slides.
    ''' </summary>
    <Theory>
    <InlineData(True, False, "Blue")>
    <InlineData(True, True, "Lime")>
    <InlineData(False, True, "Red")>
    Public Sub UnusedCellsAreFilledWithTheBlankImageOrColour(repair As Boolean, withImage As Boolean, expected As String)
        makePptx("deck.pptx", 3)
        Dim blank = Path.Combine(dir, "blank.png")
        Using img As New Bitmap(20, 10), g = Graphics.FromImage(img)
            g.Clear(Color.Lime)
            img.Save(blank, Imaging.ImageFormat.Png)
        End Using
        ' Three slides fill cells 0 to 2, so cell 4 is unused. RepairBlank fills it with the blank
        ' image when one is given, else with BlankColor. Without RepairBlank, the background
        ' colour shows even though an image is set.
        run(New PiecingSetting With {.SaveFolder = outDir, .RepairBlank = repair, .BlankImage = If(withImage, blank, ""),
            .BlankColor = Color.Blue, .PiecingBackColor = Color.Red})
        ' x = margin 4 + four 166-pixel steps (162 slot + 4 spacing) + 81 is the middle of cell 4,
        ' and y = 49 is the middle of the 91-pixel row.
        Dim px = sheet("deck.jpg").GetPixel(4 + 4 * 166 + 81, 49)
        Dim want = Color.FromName(expected)
        ' JPEG compression shifts colours, so the summed channel difference only has to stay under
        ' 60.
        Assert.True(Math.Abs(CInt(px.R) - want.R) + Math.Abs(CInt(px.G) - want.G) + Math.Abs(CInt(px.B) - want.B) < 60, px.ToString())
    End Sub
    Private Shared Sub waitFor(done As Func(Of Boolean))
        ' DoEvents pumps this thread's messages so that the forms' Invoke calls from their worker
        ' thread can run. After 20 seconds it returns anyway, and the assertions that follow fail.
        Dim until = Now.AddSeconds(20)
        While Not done() AndAlso Now < until
            Windows.Forms.Application.DoEvents()
        End While
    End Sub

    <Fact>
    Public Sub PreviewShowsTheFirstSheetAndSavesNothing()
        makePptx("deck.pptx", 20)
        Using f As New PreviewForm
            f.Show()
            ' These limits would make two sheets, yet the box shows only the first, 1000x99, and
            ' outDir stays empty.
            f.Preview(New PiecingSetting With {.FileFolder = inDir, .SaveFolder = outDir, .PiecingMaxHeight = 100, .PiecingMaxCount = 2})
            Dim box = DirectCast(f.Controls.Find("imgBox", True)(0), Windows.Forms.PictureBox)
            waitFor(Function() box.Visible)
            Assert.Equal(New Size(1000, 99), box.Image.Size)
        End Using
        Assert.Empty(saved(outDir))
        Using f As New PreviewForm
            f.Show()
            ' A folder that does not exist still ends with the box shown and no image in it.
            f.Preview(New PiecingSetting With {.FileFolder = Path.Combine(dir, "missing")})
            Dim box = DirectCast(f.Controls.Find("imgBox", True)(0), Windows.Forms.PictureBox)
            waitFor(Function() box.Visible)
            Assert.True(box.Visible AndAlso box.Image Is Nothing)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTheProgressDialogCancelsTheRunAndSavesNothing()
        makePptx("deck.pptx", 3)
        Using f As New ProgressForm
            f.Show()
            f.Preview(New PiecingSetting With {.FileFolder = inDir, .SaveFolder = outDir})
            ' Close does not dispose the form at once; the form is disposed later, after the
            ' cancelled run ends.
            f.Close()
            Assert.False(f.IsDisposed)
            waitFor(Function() f.IsDisposed)
            Assert.True(f.IsDisposed)
        End Using
        Assert.Empty(saved(outDir))
    End Sub

    <Fact>
    Public Sub AnEmptyBoxWithoutFocusShowsItsHintInGrey()
        Using f As New Windows.Forms.Form, box As New TextBoxEx With {.BlankWarning = "为空时为当前文件夹", .Width = 200}, other As New Windows.Forms.TextBox With {.Top = 40}
            f.Controls.AddRange({box, other})
            f.Show()
            ' Moving the focus to the other box leaves the empty TextBoxEx unfocused, which is
            ' when its hint should appear.
            other.Focus()
            Dim greys = 0
            waitFor(Function()
                        ' The shot skips 4 pixels at each edge to leave out the border. It counts
                        ' mid greys, with R = G = B between 60 and 200, which black text on white
                        ' would not give. More than 20 means the hint is drawn in grey.
                        Using shot As New Bitmap(box.Width - 8, box.Height - 8), g = Graphics.FromImage(shot)
                            g.CopyFromScreen(box.PointToScreen(New Point(4, 4)), Point.Empty, shot.Size)
                            greys = Enumerable.Range(0, shot.Width * shot.Height).Select(Function(i) shot.GetPixel(i Mod shot.Width, i \ shot.Width)).
                                Count(Function(c) c.R = c.G AndAlso c.G = c.B AndAlso c.R > 60 AndAlso c.R < 200)
                        End Using
                        Return greys > 20
                    End Function)
            Assert.True(greys > 20, $"{greys} grey pixels")
        End Using
    End Sub
End Class
