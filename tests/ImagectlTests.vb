Imports System.IO
Imports System.Text
Imports GdPicture14
Imports pmlink

''' <summary>
''' imagectl on a viewer placed on a form: recolouring, sizing, rotate, crop, filters, saving under
''' unique names and PDF pages. Files are made at run time in a temp folder.
''' </summary>
Public Class ImagectlTests
    Implements IDisposable

    ''' <summary>
    ''' A new GUID names the folder, so each test instance works in its own empty folder, which
    ''' Dispose deletes with all its contents.
    ''' </summary>
    Private ReadOnly pDir As String = Path.Combine(Path.GetTempPath(), "imgctl" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Parent of every control made by NewCtl; its 1000-pixel width is what the width tests share
    ''' out.
    ''' </summary>
    Private ReadOnly pForm As New Form With {.Width = 1000, .Height = 600}

    Public Sub New()
        Directory.CreateDirectory(pDir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        pForm.Dispose()
        Directory.Delete(pDir, True)
    End Sub

    ''' <summary>
    ''' A PNG (or another format) of w x h filled with fill, with draw run on it.
    ''' </summary>
    Private Function MakeImage(name As String, w As Integer, h As Integer, fill As Color, Optional draw As Action(Of Graphics) = Nothing) As String
        ' name may include a subfolder, as in GetImagename_PngKeepsItsName; that folder must
        ' already exist.
        Dim p = Path.Combine(pDir, name)
        Using bmp As New Bitmap(w, h), g = Graphics.FromImage(bmp)
            g.Clear(fill)
            If draw IsNot Nothing Then draw(g)
            ' The format follows the extension: .jpg as JPEG, .bmp as BMP, anything else as PNG.
            Dim fmt = If(name.EndsWith(".jpg"), Imaging.ImageFormat.Jpeg, If(name.EndsWith(".bmp"), Imaging.ImageFormat.Bmp, Imaging.ImageFormat.Png))
            bmp.Save(p, fmt)
        End Using
        Return p
    End Function

    ''' <summary>
    ''' Left half white, right half black, 40 x 20.
    ''' </summary>
    Private Function HalfBlack() As String
        Return MakeImage("half.png", 40, 20, Color.White, Sub(g) g.FillRectangle(Brushes.Black, 20, 0, 20, 20))
    End Function

    Private Shared Function Load(p As String) As Bitmap
        Using fs As New FileStream(p, FileMode.Open, FileAccess.Read)
            ' The outer Bitmap copies the pixels, so the result stays usable after the stream
            ' closes and the file is not held open when Dispose deletes the folder.
            Return New Bitmap(New Bitmap(fs))
        End Using
    End Function

    ''' <summary>
    ''' The control's current image as savePNG writes it.
    ''' </summary>
    Private Function Saved(ctl As imagectl) As Bitmap
        ' A new name on each call, so several saves in one test never overwrite each other.
        Dim p = Path.Combine(pDir, "saved" & Guid.NewGuid.ToString("N") & ".png")
        ctl.savePNG(p)
        Return Load(p)
    End Function

    Private Function NewCtl(pages As Integer) As imagectl
        Return New imagectl(0, 500, pForm, pages)
    End Function

    Private Shared Function MakePdf(ParamArray lines() As String) As Byte()
        ' Each line is shown with the ' operator, which first moves down by the 28-point leading.
        ' Starting from 72, 720 in 24-point Helvetica, the first line therefore sits at 692.
        Dim content = "BT /F1 24 Tf 72 720 Td 28 TL" & String.Concat(lines.Select(Function(l) " (" & l & ") '")) & " ET"
        ' Five objects: catalog, page tree, one 612 x 792 page, its content stream and the font.
        ' /Length uses the string length, which equals the byte count because the text is ASCII.
        Dim objs = {"<< /Type /Catalog /Pages 2 0 R >>", "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
            "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] /Contents 4 0 R /Resources << /Font << /F1 5 0 R >> >> >>",
            "<< /Length " & content.Length & " >>" & vbLf & "stream" & vbLf & content & vbLf & "endstream",
            "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>"}
        Dim sb As New StringBuilder("%PDF-1.4" & vbLf), offs As New List(Of Integer)
        For i = 0 To objs.Length - 1
            ' Each object's offset is recorded before the object is appended; with ASCII,
            ' character positions equal the byte offsets the xref table needs.
            offs.Add(sb.Length)
            sb.Append((i + 1) & " 0 obj" & vbLf & objs(i) & vbLf & "endobj" & vbLf)
        Next
        Dim xref = sb.Length
        ' The xref lists 6 entries: the free entry 0 and the five objects, each as a 10-digit
        ' offset, generation 00000 and n. startxref then points at the xref keyword.
        sb.Append("xref" & vbLf & "0 6" & vbLf & "0000000000 65535 f " & vbLf)
        offs.ForEach(Sub(o) sb.Append(o.ToString("0000000000") & " 00000 n " & vbLf))
        sb.Append("trailer << /Size 6 /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF")
        Return Encoding.ASCII.GetBytes(sb.ToString)
    End Function

    <Fact>
    Public Sub DisplayPicImage_WhiteOnBlack_ShowsNegative()
        Dim ctl = NewCtl(1)
        ctl.UseMusicColour = True
        ' White text on black with the last argument True inverts the image: the white left half
        ' reads black at (5, 5) and the black right half white at (30, 5). imgWidth keeps the
        ' source's 40.
        ctl.displayPicImage(HalfBlack(), 30, Color.FromArgb(255, 255, 255), Color.FromArgb(0, 0, 0), True)
        Dim bmp = Saved(ctl)
        Assert.Equal(Color.Black.ToArgb, bmp.GetPixel(5, 5).ToArgb)
        Assert.Equal(Color.White.ToArgb, bmp.GetPixel(30, 5).ToArgb)
        Assert.Equal(40, ctl.imgWidth)
    End Sub

    <Fact>
    Public Sub DisplayPicImage_DarkBackground_WhiteTransparentAndBlackInTextColour()
        Dim ctl = NewCtl(1)
        ctl.UseMusicColour = True
        Dim p = MakeImage("grey.png", 40, 20, Color.FromArgb(235, 235, 235), Sub(g) g.FillRectangle(Brushes.Black, 20, 0, 20, 20))
        ' On a dark background the near-white grey (235) becomes fully transparent and black takes
        ' the text colour.
        ctl.displayPicImage(p, 30, Color.FromArgb(200, 0, 0), Color.FromArgb(20, 20, 40), False)
        Dim bmp = Saved(ctl)
        Assert.Equal(0, bmp.GetPixel(5, 5).A)
        Assert.Equal(Color.FromArgb(200, 0, 0).ToArgb, bmp.GetPixel(30, 5).ToArgb)
    End Sub

    <Fact>
    Public Sub DisplayPicImage_LightBackgroundBlackText_WhiteTakesBackgroundAndBlackStays()
        Dim ctl = NewCtl(1)
        ctl.UseMusicColour = True
        ' With black text on a light background, white takes the background colour and black stays
        ' black.
        ctl.displayPicImage(HalfBlack(), 30, Color.Black, Color.FromArgb(255, 250, 200), False)
        Dim bmp = Saved(ctl)
        Assert.Equal(Color.FromArgb(255, 250, 200).ToArgb, bmp.GetPixel(5, 5).ToArgb)
        Assert.Equal(Color.Black.ToArgb, bmp.GetPixel(30, 5).ToArgb)
    End Sub

    ''' <summary>
    ''' The asserted widths match a share of (1000 − 200) / 2 = 400 per page. The tall 100 x 250
    ''' image, scaled to 500 high, is 200 wide and fits with Fit. The wide 1000 x 500 image would be
    ''' 1000 wide, so it is held to 400 with FitEx.
    ''' </summary>
    <Fact>
    Public Sub SetWidthbyImage_AndByChords_ShareTheParentWidth()
        Dim ctl = NewCtl(2)
        ctl.intExtraWidth = 200
        ctl.displaySingleImage(MakeImage("tall.png", 100, 250, Color.White))
        ctl.setWidthbyImage(False)
        Assert.Equal(200, ctl.mypb.Width)
        Assert.Equal(ViewerZoomMode.viewerZoomModeFit, ctl.mypb.ZoomMode)
        Assert.True(ctl.mypb.IgnoreDocumentResolution)
        ctl.displaySingleImage(MakeImage("wide.png", 1000, 500, Color.White))
        ctl.setWidthbyImage(False)
        Assert.Equal(400, ctl.mypb.Width)
        Assert.Equal(ViewerZoomMode.viewerZoomModeFitEx, ctl.mypb.ZoomMode)
        ' ZoomMode is forced to 100 first, so the check shows that setWidthbyChords itself
        ' restores FitEx at the same 400 width.
        ctl.mypb.ZoomMode = ViewerZoomMode.ZoomMode100
        ctl.setWidthbyChords()
        Assert.Equal(400, ctl.mypb.Width)
        Assert.Equal(ViewerZoomMode.viewerZoomModeFitEx, ctl.mypb.ZoomMode)
    End Sub

    <Fact>
    Public Sub SetWidthbyImage_NoPages_UsesWholeWidth()
        Dim ctl = NewCtl(0)
        ctl.intExtraWidth = 100
        ctl.setWidthbyImage(True)
        ' With no pages the share is the whole width less the extra: 1000 − 100 = 900.
        Assert.Equal(900, ctl.mypb.Width)
    End Sub

    <Fact>
    Public Sub ClearImage_EmptiesViewerAndReleasesImage()
        Dim ctl = NewCtl(1)
        ctl.displaySingleImage(HalfBlack())
        Assert.Equal(1, ctl.mypb.PageCount)
        ctl.clearImage()
        Assert.Equal(0, ctl.mypb.PageCount)
        ' After clearing, savePNG writes no file at all.
        Dim p = Path.Combine(pDir, "after.png")
        ctl.savePNG(p)
        Assert.False(File.Exists(p))
    End Sub

    <Fact>
    Public Sub ShowingAnotherImage_ReleasesThePreviousAndReleasedHandlesAreZero()
        Dim ctl = NewCtl(1), imaging As New GdPictureImaging, p = HalfBlack()
        ' Each display method runs over an image shown by displaySingleImage; a width of 0 from
        ' the old handle shows that the method released it. getImagename and clearImage likewise
        ' leave ctl_CurrentImage at 0.
        Dim shows As Action() = {Sub() ctl.displaySingleImage(p), Sub() ctl.displayMaxImage(p), Sub() ctl.resizeLinkIcon(16, p),
            Sub() ctl.DisplaySinglePicImageDocked(p, 0, Color.Black, Color.White), Sub() ctl.displayPicImageFromFile(p, 0, Color.Black, Color.White, True),
            Sub() ctl.displayPicImage(p, 0, Color.Black, Color.White, True)}
        For Each show In shows
            ctl.displaySingleImage(p)
            Dim old = ctl.ctl_CurrentImage
            show()
            Assert.Equal(0, imaging.GetWidth(old))
        Next
        ctl.getImagename(p, pDir, "x.png", ".png")
        Assert.Equal(0, ctl.ctl_CurrentImage)
        ctl.displaySingleImage(p)
        ctl.clearImage()
        Assert.Equal(0, ctl.ctl_CurrentImage)
    End Sub

    <Fact>
    Public Sub Pdf_PageThatCannotBeSelected_LeavesNoImage()
        Dim p = Path.Combine(pDir, "one.pdf")
        File.WriteAllBytes(p, MakePdf("Amazing Grace"))
        Dim ctl = NewCtl(1)
        ctl.openPDF(p)
        ' The PDF has one page, so page 1 yields a non-zero image and page 2 yields 0. Rendering
        ' page 2 to the display also leaves no current image, even though one was shown before.
        Assert.NotEqual(0, ctl.ImagefromPDFPage(72, False, 0, 1))
        Assert.Equal(0, ctl.ImagefromPDFPage(72, False, 0, 2))
        ctl.displaySingleImage(HalfBlack())
        ctl.RenderDisplayfromPDF(72, True, 0, 2)
        Assert.Equal(0, ctl.ctl_CurrentImage)
    End Sub

    <Fact>
    Public Sub ImgRotate_QuarterTurnsOnly()
        Dim ctl = NewCtl(1)
        ctl.displaySingleImage(HalfBlack())
        ' 45 degrees is ignored and the width stays 40. 90 gives 20 x 40 with black at the bottom,
        ' where the right half lands on a clockwise turn.
        ctl.imgRotate(45)
        Assert.Equal(40, Saved(ctl).Width)
        ctl.imgRotate(90)
        Dim bmp = Saved(ctl)
        Assert.Equal(New Size(20, 40), bmp.Size)
        Assert.Equal(Color.Black.ToArgb, bmp.GetPixel(5, 35).ToArgb)
    End Sub

    <Fact>
    Public Sub ImgCrop_UserSelection_ThenCropImage_InPageUnits()
        Dim ctl = NewCtl(1)
        ' A 200 x 100 image fills a 1000 x 500 viewer, five screen pixels to one image pixel.
        ctl.displaySingleImage(MakeImage("crop.png", 200, 100, Color.White))
        ctl.setWidthbyImage(False)
        Dim v = ctl.mypb
        Assert.Equal(New Size(1000, 500), v.Size)
        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        ' The protected mouse methods are invoked by reflection to drag a selection from (0, 0) to
        ' (500, 500).
        For Each m In {"OnMouseDown", "OnMouseMove", "OnMouseUp"}
            Dim at = If(m = "OnMouseDown", Point.Empty, New Point(500, 500))
            GetType(Control).GetMethod(m, flags).Invoke(v, {New MouseEventArgs(MouseButtons.Left, 1, at.X, at.Y, 0)})
        Next
        ' imgCrop cuts the selection: 500 / 5 = 100 pixels across and, the image being only 100
        ' high, 100 down. It also clears the selection, so its width on the document reads 0.
        ctl.imgCrop()
        Assert.Equal(New Size(100, 100), Saved(ctl).Size)
        Dim rl, rt, rw, rh As Integer
        v.GetRectCoordinatesOnDocument(rl, rt, rw, rh)
        Assert.Equal(0, rw)
        ' cropImage takes page units; half the page width of the 100-wide image leaves 50 x 100.
        ctl.cropImage(0, 0, CInt(v.PageWidth / 2), CInt(v.PageHeight))
        Assert.Equal(New Size(50, 100), Saved(ctl).Size)
    End Sub

    <Fact>
    Public Sub ApplyImageFilters_CropsBlackBordersAndBrightens()
        Dim ctl = NewCtl(1)
        ' A 50 x 30 grey (100, 100, 100) block at (5, 5) on black. Border cropping leaves exactly
        ' the block, and 151 is its asserted grey after the filters.
        ctl.displaySingleImage(MakeImage("border.png", 60, 40, Color.Black, Sub(g) g.FillRectangle(New SolidBrush(Color.FromArgb(100, 100, 100)), 5, 5, 50, 30)))
        ctl.ApplyImageFilters(True, True, True, True, 20, 0)
        Dim bmp = Saved(ctl)
        Assert.Equal(New Size(50, 30), bmp.Size)
        Assert.Equal(Color.FromArgb(151, 151, 151).ToArgb, bmp.GetPixel(10, 10).ToArgb)
    End Sub

    ''' <summary>
    ''' A 1-bit BMP of w x 20, white, with the black rectangles given (x, y, width, height).
    ''' </summary>
    Private Function MakeBitonal(w As Integer, ParamArray blacks() As Rectangle) As String
        ' The width is in the file name, so the two sizes in one test write different files.
        Dim p = Path.Combine(pDir, "page" & w & ".bmp")
        ' A new 1bpp indexed bitmap starts with all bits at 0, which show black with the default
        ' palette; bits are set only for white pixels.
        Using bmp As New Bitmap(w, 20, Imaging.PixelFormat.Format1bppIndexed)
            Dim data = bmp.LockBits(New Rectangle(0, 0, w, 20), Imaging.ImageLockMode.WriteOnly, bmp.PixelFormat)
            Dim bits(data.Stride * 20 - 1) As Byte
            For y = 0 To 19
                For x = 0 To w - 1
                    ' Pixels are packed eight to a byte, leftmost in the high bit. For example, x
                    ' = 10 sets mask &H80 >> 2 = &H20 in byte 1 of its row. Rows start every
                    ' Stride bytes, which can be more than the width uses.
                    If Not blacks.Any(Function(r) r.Contains(x, y)) Then bits(y * data.Stride + (x >> 3)) = CByte(bits(y * data.Stride + (x >> 3)) Or (&H80 >> (x And 7)))
                Next
            Next
            Runtime.InteropServices.Marshal.Copy(bits, 0, data.Scan0, bits.Length)
            bmp.UnlockBits(data)
            bmp.Save(p, Imaging.ImageFormat.Bmp)
        End Using
        Return p
    End Function

    <Fact>
    Public Sub BitonalPages_DotRemovalAndCropKeepWholeRows()
        ' 104 is a multiple of 8 and 100 is not, so rows with and without a partly used last byte
        ' are both checked.
        For Each w In {104, 100}
            Dim ctl = NewCtl(1)
            ' The 2 x 2 spot at (50, 8) is removed as a dot, while the 6 x 6 block at (10, 5)
            ' stays: 36 black pixels, all within x 10 to 15.
            ctl.displaySingleImage(MakeBitonal(w, New Rectangle(50, 8, 2, 2), New Rectangle(10, 5, 6, 6)))
            ctl.ApplyImageFilters(True, False, False, False, 0, 0)
            Dim bmp = Saved(ctl)
            Dim blacks = From y In Enumerable.Range(0, 20) From x In Enumerable.Range(0, w) Where bmp.GetPixel(x, y).GetBrightness < 0.5 Select x
            Assert.Equal(36, blacks.Count)
            Assert.True(blacks.All(Function(x) x >= 10 And x < 16), w & " px")
            ' Cropping from x = 8 across half the page width still holds the whole block, so the
            ' count stays at 36.
            ctl.cropImage(8, 0, CInt(ctl.mypb.PageWidth / 2), CInt(ctl.mypb.PageHeight))
            bmp = Saved(ctl)
            Assert.Equal(36, (From y In Enumerable.Range(0, 20) From x In Enumerable.Range(0, bmp.Width) Where bmp.GetPixel(x, y).GetBrightness < 0.5).Count)
        Next
    End Sub

    <Fact>
    Public Sub GetImagename_PngKeepsItsName()
        Dim pics = Directory.CreateDirectory(Path.Combine(pDir, "pics")).FullName
        ' A 5 x 5 song.png already exists in the target folder. The name returned is still
        ' song.png, and the file read back is the 40-wide source.
        MakeImage(Path.Combine("pics", "song.png"), 5, 5, Color.Red)
        Dim name = NewCtl(1).getImagename(HalfBlack(), pics, "song.png", ".png")
        Assert.Equal("song.png", name)
        Assert.Equal(40, Load(Path.Combine(pics, name)).Width)
    End Sub

    <Fact>
    Public Sub GetImagename_TakenJpegIsNumbered()
        Dim pics = Directory.CreateDirectory(Path.Combine(pDir, "pics")).FullName
        Dim src = MakeImage("photo.jpg", 30, 20, Color.Blue)
        Dim ctl = NewCtl(1)
        ' A taken JPEG name gets _1, then _2, and the copy stays JPEG, its first byte &HFF as in
        ' every JPEG file.
        Assert.Equal("photo.jpg", ctl.getImagename(src, pics, "photo.jpg", ".jpg"))
        Assert.Equal("photo_1.jpg", ctl.getImagename(src, pics, "photo.jpg", ".jpg"))
        Assert.Equal("photo_2.jpg", ctl.getImagename(src, pics, "photo.jpg", ".jpg"))
        Assert.Equal(&HFF, File.ReadAllBytes(Path.Combine(pics, "photo_2.jpg"))(0))
    End Sub

    <Fact>
    Public Sub GetImagename_OtherFormatBecomesPngAndIsNumbered()
        Dim pics = Directory.CreateDirectory(Path.Combine(pDir, "pics")).FullName
        Dim src = MakeImage("scan.bmp", 30, 20, Color.Green)
        Dim ctl = NewCtl(1)
        ' A BMP is written as PNG under a .png name, numbered the same way, and starts with the
        ' PNG signature byte &H89.
        Assert.Equal("scan.png", ctl.getImagename(src, pics, "scan.bmp", ".bmp"))
        Assert.Equal("scan_1.png", ctl.getImagename(src, pics, "scan.bmp", ".bmp"))
        Assert.Equal(&H89, File.ReadAllBytes(Path.Combine(pics, "scan_1.png"))(0))
    End Sub

    <Fact>
    Public Sub GetImagename_UnreadableFile_ReturnsEmpty()
        File.WriteAllText(Path.Combine(pDir, "bad.png"), "not an image")
        ' A file that cannot be read as an image gives an empty name, and nothing is written.
        Assert.Equal("", NewCtl(1).getImagename(Path.Combine(pDir, "bad.png"), pDir, "x.png", ".png"))
        Assert.False(File.Exists(Path.Combine(pDir, "x.png")))
    End Sub

    <Fact>
    Public Sub SavePNG_CapsLongestSideAt2560()
        Dim ctl = NewCtl(1)
        ctl.displaySingleImage(MakeImage("big.png", 1000, 3000, Color.White))
        ' The longer side is cut to 2560 and the other is scaled to match: 1000 × 2560 / 3000 =
        ' 853.3, stored as 853.
        Assert.Equal(New Size(853, 2560), Saved(ctl).Size)
    End Sub

    <Fact>
    Public Sub Pdf_OpenRenderPageAndReadText()
        Dim p = Path.Combine(pDir, "song.pdf")
        File.WriteAllBytes(p, MakePdf("Amazing Grace", "How sweet the sound"))
        Dim ctl = NewCtl(1)
        Assert.Equal(GdPictureStatus.OK, ctl.openPDF(p))
        Assert.Equal(1, ctl.mypb.PageCount)
        ' At 100 dpi the 612-point page is 612 × 100 / 72 = 850 pixels wide.
        Dim img = ctl.returnImageFromPDF(100, False, 0, 1, 30, Color.Black, Color.FromArgb(200, 0, 0), True)
        Dim imaging As New GdPictureImaging
        Assert.Equal(850, imaging.GetWidth(img))
        Dim out = Path.Combine(pDir, "page.png")
        imaging.SaveAsPNG(img, out)
        Dim bmp = Load(out)
        ' The corner is transparent and the text takes the red colour passed in. The first
        ' baseline, 100 points from the top, falls at about 139 pixels, inside the scanned band.
        Assert.Equal(0, bmp.GetPixel(5, 5).A)
        Dim red = 0
        For x = 100 To 400
            For y = 100 To 150
                If bmp.GetPixel(x, y).ToArgb = Color.FromArgb(200, 0, 0).ToArgb Then red += 1
            Next
        Next
        Assert.True(red > 50)
        Assert.Contains("Amazing Grace", ctl.getTextPDF())
        ' Asking for page 2 of a one-page file returns 0.
        Assert.Equal(0, ctl.returnImageFromPDF(100, False, 0, 2, 0, Color.White, Color.Black, False))
    End Sub

    <Fact>
    Public Sub OpenPDF_MissingFile_NotOK()
        Dim ctl = NewCtl(1)
        ' A missing file leaves no pages, and getTextPDF returns an empty string.
        Assert.NotEqual(GdPictureStatus.OK, ctl.openPDF(Path.Combine(pDir, "none.pdf")))
        Assert.Equal(0, ctl.mypb.PageCount)
        Assert.Equal("", ctl.getTextPDF())
    End Sub
End Class
