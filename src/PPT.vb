' Renders the slides of each PowerPoint file found under a folder into JPEG contact sheets.
' CreatePiecing lists the files, sizes one cell from the sheet width, and has createPageImgRects
' lay out a queue for the shown slides: a NewPiecing marker carrying a sheet size, followed by
' that sheet's cells. The slide loop dequeues one entry per shown slide, starts a new bitmap at
' each marker, draws the framed thumbnail and reports progress through the callback. Finished
' sheets are reported, then saved beside the deck or in SaveFolder. drawBlank can fill unused
' cells with blankImg, which createBlankImg loads at the start.
Imports System.IO
Imports Aspose.Slides

Public Class PPT

    ''' <summary>
    ''' One entry of the layout queue: either a marker that opens a new sheet of PiecingSize, or a
    ''' cell where the next shown slide is drawn. A marker's Rect is left empty.
    ''' </summary>
    Private Class ImageRect

        ''' <summary>
        ''' 表示一个新的拼图，即生成一个拼图相当于分页，下面的图片是属于这个拼图的。调用方可根据此属性判断分页
        ''' </summary>
        Public Property NewPiecing As Boolean = False
        ''' <summary>
        ''' 【仅当NewPiecing=true时有效】当开始生成一个新的拼图时，告诉你这个拼图有多大，先建一个指定大小的图片，下面往这个图片里绘制图片
        ''' </summary>
        Public Property PiecingSize As Size
        ''' <summary>
        ''' 对应一个幻灯片的图片的绘制位置
        ''' </summary>
        Public Property Rect As Rectangle

        ''' <summary>
        ''' Only the marker flag is shown, which is enough to see the sheet boundaries when
        ''' inspecting the queue.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return "新页＝" & NewPiecing.ToString()
        End Function

    End Class

    ''' <summary>
    ''' 生成图片拼接文件
    ''' </summary>
    ''' <param name="cb">生成进度。如果第一个参数返回ProgressType.File，那么第四参数返回一张完成的图片（不是缩略图），调用方可以决定是保存还是什么；如果返回ProgressType.Slide，那么第四个参数返回一张这个幻灯片的缩略图;返回false中止操作，立即结束</param>
    Public Sub CreatePiecing(ps As PiecingSetting, cb As Func(Of ProgressType, Integer, Integer, Image, Boolean))
        Dim files = getFiles(ps)
        Dim run = True
        ' The big tile of type 1 takes two columns, and its side cells start at column 2, so with
        ' two or fewer per row no cells fit beside it and the plain grid layout is used instead.
        If ps.RowImageCount <= 2 AndAlso ps.PiecingType = 1 Then
            ps.PiecingType = 0
        End If
        ' Loaded once per run and shared by every file for the blank-cell fill.
        createBlankImg(ps)
        For n = 0 To files.Count - 1
            Dim g As Graphics = Nothing
            Dim img As Bitmap = Nothing
            Dim ppt As Presentation = Nothing
            ' Set only around saveImg, so the Catch filter lets a save failure leave the method,
            ' while an open or render failure is swallowed and the next file is tried.
            Dim saving = False
            Try
                ppt = New Presentation(files(n))
                Dim slideCount = ppt.Slides.Count
                Dim slideSize = getImageSize(ps, ppt.SlideSize.Size)

                ' Counted with the same hidden-slide rule as the loop below, so the queue holds
                ' one cell per drawn slide, plus the blanks that complete the last row.
                Dim displayPageCount = getDisplayPageCount(ppt, ps.DisplayHide)
                Dim queueRects As Queue(Of ImageRect) = createPageImgRects(ps, slideSize, displayPageCount)
                If queueRects.Count = 0 Then
                    Return
                End If
                For i = 0 To slideCount - 1
                    ' The queue runs out once PiecingMaxCount sheets are laid out, and the
                    ' remaining slides of this deck are left out.
                    If queueRects.Count = 0 Then
                        Exit For
                    End If
                    Dim slide = ppt.Slides(i)
                    If ps.DisplayHide OrElse slide.Hidden = False Then

                        Dim rect = queueRects.Dequeue()
                        ' A marker opens a sheet. The previous sheet, now complete, is reported
                        ' and saved first, and its bitmap and Graphics are released before new
                        ' ones replace them.
                        If rect.NewPiecing Then
                            If img IsNot Nothing Then
                                ' The callback gets the file count and a 1-based file number. img
                                ' is disposed right after, so a callback that keeps the sheet must
                                ' copy it.
                                run = cb(ProgressType.File, files.Count, n + 1, img)

                                If run = False Then
                                    Return
                                End If
                                saving = True
                                saveImg(ps, img, files(n))
                                saving = False
                                img.Dispose()
                                g.Dispose()
                            End If
                            img = New Bitmap(rect.PiecingSize.Width, rect.PiecingSize.Height)
                            g = Graphics.FromImage(img)
                            g.Clear(ps.PiecingBackColor)

                            ' A marker can be the last entry when its sheet received no cells;
                            ' then there is no cell for this slide.
                            If queueRects.Count = 0 Then
                                Exit For
                            End If
                            ' The marker has no drawing rectangle, so the slide takes the cell
                            ' that follows it.
                            rect = queueRects.Dequeue()

                        End If

                        ' The thumbnail is rendered at the cell size, so drawing it does not
                        ' rescale it. It is disposed at End Using, so the Slide callback must not
                        ' keep it. The index passed is i + 1 over all slides, hidden ones
                        ' included.
                        Using thumbImg = slide.GetThumbnail(rect.Rect.Size)
                            drawImage(ps, g, thumbImg, rect.Rect)
                            run = cb(ProgressType.Slide, slideCount, i + 1, thumbImg)
                            If run = False Then
                                Return
                            End If
                        End Using
                    End If

                Next
                ' With no slide shown there is no sheet to report or save.
                If img Is Nothing Then
                    Continue For
                End If
                ' The cells left in the queue are the rest of the last row. Layout stops as soon
                ' as the slide count is used up, so they all lie on the current sheet.
                If ps.RepairBlank Then
                    drawBlank(ps, g, queueRects)
                End If
                run = cb(ProgressType.File, files.Count, n + 1, img)
                If run = False Then
                    Return
                End If
                saving = True
                saveImg(ps, img, files(n))

            Catch ex As Exception When saving = False

            Finally
                ' Runs after every Return above as well. When the callback stopped the run,
                ' Finished is sent here, because the Return skips the call after the loop. A file
                ' that fails to open or render is skipped without a File callback. A sheet that
                ' fails to save ends the run with its exception, and Finished is not sent.
                If img IsNot Nothing Then
                    img.Dispose()
                End If
                If g IsNot Nothing Then
                    g.Dispose()
                End If
                If ppt IsNot Nothing Then
                    ppt.Dispose()
                End If
                If run = False Then
                    cb(ProgressType.Finished, 0, 0, Nothing)
                End If
            End Try
        Next

        ' Reached only when no callback returned False and no save failed.
        cb(ProgressType.Finished, 0, 0, Nothing)

    End Sub

    ''' <summary>
    ''' 保存图片
    ''' </summary>
    Private Sub saveImg(ps As PiecingSetting, img As Image, fileName As String)

        Dim pptName = Path.GetFileNameWithoutExtension(fileName)
        Dim imgName = pptName
        Dim imgFileName = ""
        ' Only the literal token %名称% is replaced. For example, FileName "sheet_%名称%" with the
        ' deck "intro.pptx" gives "sheet_intro". An empty FileName falls back to the deck name.
        If String.IsNullOrEmpty(ps.FileName) = False Then
            imgName = ps.FileName.Replace("%名称%", pptName)
        End If
        ' Without SaveFolder, each sheet lands beside its own deck, which may be in a subfolder of
        ' FileFolder.
        If String.IsNullOrEmpty(ps.SaveFolder) Then
            Dim fileFolder = My.Computer.FileSystem.GetParentPath(fileName)
            imgFileName = getNewImageName(fileFolder, imgName, ".jpg")
        Else
            imgFileName = getNewImageName(ps.SaveFolder, imgName, ".jpg")
        End If
        ' Sheets are always written as JPEG with the .jpg extension.
        img.Save(imgFileName, Imaging.ImageFormat.Jpeg)
    End Sub

    ''' <summary>
    ''' Returns the first free name and never overwrites. If a.jpg exists, it tries a-1.jpg, a-2.jpg
    ''' and so on, so several sheets from one deck get numbered names. The name is only checked at
    ''' call time, not reserved.
    ''' </summary>
    Private Function getNewImageName(folder As String, imageName As String, ext As String) As String
        Dim n As Integer = 1
        If My.Computer.FileSystem.FileExists(Path.Combine(folder, imageName & ext)) = False Then
            Return Path.Combine(folder, imageName & ext)
        Else
            Dim f As String
            Do
                f = Path.Combine(folder, String.Format("{0}-{1}{2}", imageName, n, ext))
                If My.Computer.FileSystem.FileExists(f) = False Then
                    Return f
                End If
                n += 1
            Loop
        End If
    End Function

    ''' <summary>
    ''' 获取要显示的幻灯片数，受displayHide参数的影响
    ''' </summary>
    Private Function getDisplayPageCount(ppt As Presentation, displayHide As Boolean) As Integer
        ' The filter must match the slide loop in CreatePiecing, otherwise cells and slides fall
        ' out of step.
        Dim pageCount As Integer = 0
        For i = 0 To ppt.Slides.Count - 1
            If displayHide OrElse ppt.Slides(i).Hidden = False Then
                pageCount += 1
            End If
        Next
        Return pageCount
    End Function

    ''' <summary>
    ''' 将幻灯片或其缩略图绘制到指定的Graphics上
    ''' </summary>
    Private Sub drawImage(ps As PiecingSetting, g As Graphics, img As Image, rect As Rectangle)
        ' The frame is a filled rectangle grown by ImageFrameWidth on every side, with the slide
        ' drawn over it, so only a band of that width shows. For example, width 2 and a 162x91
        ' cell at (4,4) fill a 166x95 rectangle at (2,2). The band spills into the margins and
        ' gaps instead of shrinking the cell.
        If ps.ImageFrameWidth > 0 Then
            Dim frameW = ps.ImageFrameWidth
            Dim r As New Rectangle(rect.X - frameW, rect.Y - frameW, rect.Width + frameW * 2, rect.Height + frameW * 2)
            Using br As New SolidBrush(ps.ImageFrameColor)
                g.FillRectangle(br, r)
            End Using
        End If
        g.DrawImage(img, rect)
    End Sub

    ''' <summary>
    ''' 补全缺幻灯片
    ''' </summary>
    Private Sub drawBlank(ps As PiecingSetting, g As Graphics, rects As Queue(Of ImageRect))
        ' Consumes the queue, so each remaining cell is painted once: the frame first, then
        ' BlankImage stretched to the cell, or BlankColor when no image was loaded.
        While rects.Count > 0
            Dim r = rects.Dequeue().Rect
            '补充边框颜色
            If ps.ImageFrameWidth > 0 Then
                Dim frameW = ps.ImageFrameWidth
                Dim rect As New Rectangle(r.X - frameW, r.Y - frameW, r.Width + frameW * 2, r.Height + frameW * 2)
                Using br As New SolidBrush(ps.ImageFrameColor)
                    g.FillRectangle(br, rect)
                End Using
            End If
            If blankImg Is Nothing Then
                Using br As New SolidBrush(ps.BlankColor)
                    g.FillRectangle(br, r)
                End Using
            Else
                g.DrawImage(blankImg, r)
            End If
        End While
    End Sub

    ''' <summary>
    ''' Kept on the instance between calls. Nothing means drawBlank uses BlankColor.
    ''' </summary>
    Private blankImg As Image = Nothing

    ''' <summary>
    ''' Loaded only when RepairBlank is on. A missing or unreadable file leaves blankImg as Nothing,
    ''' so BlankColor is used.
    ''' </summary>
    Private Sub createBlankImg(ps As PiecingSetting)
        If ps.RepairBlank Then
            If String.IsNullOrEmpty(ps.BlankImage) = False Then
                Try
                    If My.Computer.FileSystem.FileExists(ps.BlankImage) Then
                        blankImg = Image.FromFile(ps.BlankImage)
                    End If
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' 获取要生成拼图的文件夹下的所有ppt文件
    ''' </summary>
    Private Function getFiles(ps As PiecingSetting) As List(Of String)
        Dim fileList As New List(Of String)
        Dim folder = ps.FileFolder
        ' An empty folder setting searches the current working directory.
        If String.IsNullOrEmpty(folder) Then
            folder = ".\"
        End If
        ' Subfolders are searched as well, and both .ppt and .pptx decks are included.
        For Each file In My.Computer.FileSystem.GetFiles(folder,
                                                        FileIO.SearchOption.SearchAllSubDirectories,
                                                        "*.ppt", "*.pptx")
            fileList.Add(file)
        Next
        Return fileList
    End Function

    ''' <summary>
    ''' 获取每张幻灯片图片的尺寸，会以拼图的最大宽度来计算
    ''' </summary>
    Private Function getImageSize(ps As PiecingSetting, originalSize As SizeF) As Size
        ' The cell width is what remains of PiecingMaxWidth after the margins and column gaps,
        ' split over RowImageCount, and the height keeps the slide's aspect. With the defaults
        ' (1000 wide, 6 per row, gap 4, margin 4) this gives (1000 - 20 - 8) / 6 = 162, and a
        ' 960x540 slide scales by 0.16875 to 91 high.
        Dim w As Single = (ps.PiecingMaxWidth - ((ps.RowImageCount - 1) * ps.ImageColumnSpacing) - (ps.PiecingMargins * 2)) / ps.RowImageCount
        Dim scale = w / originalSize.Width
        Dim h As Integer = originalSize.Height * scale
        ' New Size rounds the Single width to a whole pixel.
        Return New Size(w, h)
    End Function

    ''' <summary>
    ''' 创建拼接
    ''' </summary>
    Private Function createPageImgRects(ps As PiecingSetting, imgSize As Size, displayPageCount As Integer) As Queue(Of ImageRect)
        Dim imgRects As New Queue(Of ImageRect)
        Dim piecingSize As Size
        Dim queuePageCount As Integer = displayPageCount
        Dim piecingCount = ps.PiecingMaxCount
        ' queuePageCount is passed ByRef and drops by one for each cell created. Only the first
        ' sheet uses the PiecingType layout.
        Dim rects = createFirstPageImgRects(ps, imgSize, queuePageCount, piecingSize)

        imgRects.Enqueue(New ImageRect() With {.NewPiecing = True, .PiecingSize = piecingSize})
        For Each rect In rects
            imgRects.Enqueue(New ImageRect() With {.NewPiecing = False, .Rect = rect})
        Next
        piecingCount -= 1

        ' A PiecingMaxCount of 1 or less yields exactly one sheet.
        If queuePageCount <= 0 OrElse piecingCount <= 0 Then
            Return imgRects
        End If

        ' Later sheets use the plain grid. The loop stops when the slide count is used up or
        ' PiecingMaxCount sheets exist.
        Do
            rects = createNextPageImgRects(ps, imgSize, queuePageCount, piecingSize)
            imgRects.Enqueue(New ImageRect() With {.NewPiecing = True, .PiecingSize = piecingSize})

            For Each rect In rects
                imgRects.Enqueue(New ImageRect() With {.NewPiecing = False, .Rect = rect})
            Next

            If queuePageCount <= 0 Then
                Exit Do
            End If

            piecingCount = piecingCount - 1
            If piecingCount <= 0 Then
                Exit Do
            End If
        Loop

        Return imgRects
    End Function

    ''' <summary>
    ''' 创建第一页拼接的图片rect
    ''' </summary>
    ''' <param name="imgCount">指定有多少要添加的图片</param>
    Private Function createFirstPageImgRects(ps As PiecingSetting, imgSize As Size, ByRef imgCount As Integer, ByRef piecingSize As Size) As List(Of Rectangle)
        ' The sheet width depends only on the column count: with the defaults, 6 * 162 + 5 * 4 + 2
        ' * 4 = 1000.
        Dim pieceW As Integer = ps.RowImageCount * imgSize.Width + (ps.RowImageCount - 1) * ps.ImageColumnSpacing + ps.PiecingMargins * 2
        Dim pieceH As Integer = 0
        Dim listResult As New List(Of Rectangle)
        '交叉
        If ps.PiecingType = 0 Then
            ' Rows are added while the next row plus the bottom margin still fits
            ' PiecingMaxHeight. Each row is always filled completely, so imgCount can go below
            ' zero, and the surplus cells become the blanks. With 91-pixel cells, gap 4, margin 4
            ' and height 2000, at most 21 rows fit.
            Dim top As Integer = ps.PiecingMargins
            While top + imgSize.Height + ps.PiecingMargins <= ps.PiecingMaxHeight
                Dim left As Integer = ps.PiecingMargins
                For c As Integer = 0 To ps.RowImageCount - 1
                    imgCount -= 1
                    Dim r As New Rectangle(New Point(left, top), imgSize)
                    listResult.Add(r)
                    pieceH = top + imgSize.Height + ps.PiecingMargins
                    left = left + (imgSize.Width + ps.ImageColumnSpacing)
                Next
                If imgCount <= 0 Then
                    Exit While
                End If

                top = top + (imgSize.Height + ps.ImageRowSpacing)
            End While
        End If

        '第一页大图２x２
        If ps.PiecingType = 1 Then
            Dim top As Integer = ps.PiecingMargins
            ' The big tile covers 2x2 cells, including the gaps between them. The sheet height
            ' starts at its bottom plus the margin.
            Dim r As New Rectangle(ps.PiecingMargins, ps.PiecingMargins, imgSize.Width * 2 + ps.ImageColumnSpacing, imgSize.Height * 2 + ps.ImageRowSpacing)
            listResult.Add(r)
            pieceH = imgSize.Height * 2 + ps.ImageRowSpacing + ps.PiecingMargins * 2
            imgCount -= 1

            ' Two short rows fill columns 2 onward beside the big tile. They start one column gap
            ' to the right of its edge.
            For i = 0 To 1
                Dim left = ps.PiecingMargins + imgSize.Width * 2 + ps.ImageColumnSpacing * 2
                For c As Integer = 2 To ps.RowImageCount - 1
                    imgCount -= 1
                    Dim r2 As New Rectangle(New Point(left, top), imgSize)
                    listResult.Add(r2)
                    left = left + (imgSize.Width + ps.ImageColumnSpacing)
                Next
                ' When the slides run out beside the big tile, the other layouts are skipped and
                ' the sheet keeps the big tile's height.
                If imgCount <= 0 Then GoTo IMGEND
                top = top + (imgSize.Height + ps.ImageRowSpacing)
            Next

            ' Full-width rows continue below. top is now the margin plus two row steps, which is
            ' one row gap under the big tile.
            While top + imgSize.Height + ps.PiecingMargins <= ps.PiecingMaxHeight
                Dim left = ps.PiecingMargins
                If imgCount <= 0 Then
                    Exit While
                End If
                For c As Integer = 0 To ps.RowImageCount - 1
                    imgCount -= 1
                    Dim r2 As New Rectangle(New Point(left, top), imgSize)
                    listResult.Add(r2)
                    pieceH = top + imgSize.Height + ps.PiecingMargins
                    left = left + (imgSize.Width + ps.ImageColumnSpacing)
                Next
                top = top + (imgSize.Height + ps.ImageRowSpacing)
            End While

        End If

IMGEND:
        '第一页大图1x1
        If ps.PiecingType = 2 Then
            ' The lead slide spans the whole content width with its aspect kept. For example, 6
            ' cells of 162 plus 5 gaps give 992, the scale is 992 / 162, a 91-high cell becomes
            ' 557 high, and the grid starts one row gap below it.
            Dim totalW As Integer = ps.RowImageCount * imgSize.Width + (ps.RowImageCount - 1) * ps.ImageColumnSpacing
            Dim scale As Single = totalW / imgSize.Width
            Dim imgH As Integer = imgSize.Height * scale
            Dim top As Integer = ps.PiecingMargins + imgH + ps.ImageRowSpacing
            Dim r As New Rectangle(ps.PiecingMargins, ps.PiecingMargins, totalW, imgH)
            listResult.Add(r)
            pieceH = imgH + ps.PiecingMargins * 2
            imgCount -= 1

            While top + imgSize.Height + ps.PiecingMargins <= ps.PiecingMaxHeight
                Dim left As Integer = ps.PiecingMargins
                If imgCount <= 0 Then
                    Exit While
                End If
                For c As Integer = 0 To ps.RowImageCount - 1
                    imgCount -= 1
                    Dim r2 As New Rectangle(New Point(left, top), imgSize)
                    listResult.Add(r2)
                    pieceH = top + imgSize.Height + ps.PiecingMargins
                    left = left + (imgSize.Width + ps.ImageColumnSpacing)
                Next
                top = top + (imgSize.Height + ps.ImageRowSpacing)
            End While
        End If
        ' The height is the bottom of the last placed row plus the margin, so a short deck gives a
        ' shorter sheet.
        piecingSize = New Size(pieceW, pieceH)
        Return listResult
    End Function

    ''' <summary>
    ''' Builds the same full-row grid as type 0, starting at the top margin, and lowers imgCount by
    ''' every cell. It returns no cells when PiecingMaxHeight is below one row plus the margins.
    ''' </summary>
    Private Function createNextPageImgRects(ps As PiecingSetting, imgSize As Size, ByRef imgCount As Integer, ByRef piecingSize As Size) As List(Of Rectangle)
        Dim pieceW As Integer = ps.RowImageCount * imgSize.Width + (ps.RowImageCount - 1) * ps.ImageColumnSpacing + ps.PiecingMargins * 2
        Dim pieceH As Integer = 0

        Dim listResult As New List(Of Rectangle)
        Dim top As Integer = ps.PiecingMargins
        While top + imgSize.Height + ps.PiecingMargins <= ps.PiecingMaxHeight
            Dim left As Integer = ps.PiecingMargins
            For c As Integer = 0 To ps.RowImageCount - 1
                imgCount -= 1
                Dim r As New Rectangle(New Point(left, top), imgSize)
                listResult.Add(r)
                pieceH = top + imgSize.Height + ps.PiecingMargins
                left = left + (imgSize.Width + ps.ImageColumnSpacing)
            Next
            If imgCount <= 0 Then
                Exit While
            End If

            top = top + (imgSize.Height + ps.ImageRowSpacing)
        End While

        piecingSize = New Size(pieceW, pieceH)
        Return listResult
    End Function

End Class
