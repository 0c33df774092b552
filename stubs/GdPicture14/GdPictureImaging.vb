' Stand-in for the imaging part of the GdPicture SDK (not served): images kept by integer handle
' (0 = none) as System.Drawing bitmaps, with the operations pmlink calls done for real.
' AutoDeskew and RemoveHolePunch would outgrow their callers: they are plain pass-through and
' return OK without changing the image. SaveAsByteArray writes PNG bytes whatever format code it
' is given.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices

Namespace GdPicture14

    Public Class GdPictureImaging
        ' The handle table is shared, so that a handle made by GdPicturePDF or another instance can
        ' be used here.
        Private Shared pImages As New Dictionary(Of Integer, Bitmap)
        Private Shared pLastHandle As Integer = 0
        Private Shared pLock As New Object

#Region "Handle table"
        Friend Shared Function AddImage(ByVal bmp As Bitmap) As Integer
            SyncLock pLock
                pLastHandle += 1
                pImages(pLastHandle) = bmp
                Return pLastHandle
            End SyncLock
        End Function

        Friend Shared Function GetImage(ByVal imageID As Integer) As Bitmap
            SyncLock pLock
                Dim bmp As Bitmap = Nothing
                If imageID <> 0 AndAlso pImages.TryGetValue(imageID, bmp) Then Return bmp
            End SyncLock
            Throw New ArgumentException("No image has the handle " & imageID.ToString)
        End Function

        Private Shared Sub ReplaceImage(ByVal imageID As Integer, ByVal bmp As Bitmap)
            Dim old As Bitmap = Nothing
            SyncLock pLock
                If pImages.TryGetValue(imageID, old) Then pImages(imageID) = bmp
            End SyncLock
            If old IsNot Nothing AndAlso old IsNot bmp Then old.Dispose()
        End Sub

        ''' <summary>
        ''' Gives dst the resolution of src; 96 DPI where src has none (a JPEG may carry 0).
        ''' </summary>
        Friend Shared Sub KeepResolution(ByVal dst As Bitmap, ByVal src As Image)
            Dim h = src.HorizontalResolution, v = src.VerticalResolution
            dst.SetResolution(If(h > 0, h, 96.0F), If(v > 0, v, 96.0F))
        End Sub

        Friend Shared Function LocalPath(ByVal path As String) As String
            If System.IO.Path.DirectorySeparatorChar <> "\"c Then Return path.Replace("\"c, "/"c)
            Return path
        End Function
#End Region

#Region "Load, release, save"
        ''' <summary>
        ''' Reads the file through a stream and keeps a copy, so the file is not locked. 0 when it
        ''' cannot be read as an image.
        ''' </summary>
        Public Function CreateGdPictureImageFromFile(ByVal filePath As String) As Integer
            Try
                Using fs As New FileStream(LocalPath(filePath), FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    Using img As New Bitmap(fs)
                        Dim copy As Bitmap
                        If (img.PixelFormat And PixelFormat.Indexed) <> 0 Then
                            copy = CopyIndexed(img, New Rectangle(0, 0, img.Width, img.Height))
                        Else
                            copy = CopyAs(img, PixelFormat.Format32bppArgb)
                        End If
                        KeepResolution(copy, img)
                        Return AddImage(copy)
                    End Using
                End Using
            Catch ex As Exception
            End Try
            Return 0
        End Function

        Public Function ReleaseGdPictureImage(ByVal imageID As Integer) As GdPictureStatus
            Dim bmp As Bitmap = Nothing
            SyncLock pLock
                If pImages.TryGetValue(imageID, bmp) Then pImages.Remove(imageID)
            End SyncLock
            If bmp Is Nothing Then Return GdPictureStatus.InvalidParameter
            bmp.Dispose()
            Return GdPictureStatus.OK
        End Function

        Public Function SaveAsPNG(ByVal imageID As Integer, ByVal filePath As String) As GdPictureStatus
            Return Run(Sub() GetImage(imageID).Save(LocalPath(filePath), ImageFormat.Png))
        End Function

        Public Function SaveAsJPEG(ByVal imageID As Integer, ByVal filePath As String) As GdPictureStatus
            Return Run(Sub()
                           Using flat As Bitmap = Flatten(GetImage(imageID))
                               flat.Save(LocalPath(filePath), ImageFormat.Jpeg)
                           End Using
                       End Sub)
        End Function

        ''' <summary>
        ''' encoderParameter is ignored too: GdPicture hands it to the encoder (for example as JPEG
        ''' quality), but here the PNG bytes come out the same for any value.
        ''' </summary>
        Public Function SaveAsByteArray(ByVal imageID As Integer, ByRef data() As Byte, ByRef dataLength As Integer, ByVal imageFormat As Integer, ByVal encoderParameter As Integer) As GdPictureStatus
            Dim bytes() As Byte = Nothing
            Dim st = Run(Sub()
                             Using ms As New MemoryStream
                                 GetImage(imageID).Save(ms, Drawing.Imaging.ImageFormat.Png)
                                 bytes = ms.ToArray
                             End Using
                         End Sub)
            If st = GdPictureStatus.OK Then
                data = bytes
                dataLength = bytes.Length
            End If
            Return st
        End Function
#End Region

#Region "Size and resolution"
        Public Function GetWidth(ByVal imageID As Integer) As Integer
            Dim bmp = TryImage(imageID)
            If bmp Is Nothing Then Return 0
            Return bmp.Width
        End Function

        Public Function GetHeight(ByVal imageID As Integer) As Integer
            Dim bmp = TryImage(imageID)
            If bmp Is Nothing Then Return 0
            Return bmp.Height
        End Function

        Public Function GetHorizontalResolution(ByVal imageID As Integer) As Single
            Dim bmp = TryImage(imageID)
            If bmp Is Nothing Then Return 0
            Return bmp.HorizontalResolution
        End Function

        Public Function GetVerticalResolution(ByVal imageID As Integer) As Single
            Dim bmp = TryImage(imageID)
            If bmp Is Nothing Then Return 0
            Return bmp.VerticalResolution
        End Function

        Public Function SetHorizontalResolution(ByVal imageID As Integer, ByVal resolution As Single) As GdPictureStatus
            If resolution <= 0 Then Return GdPictureStatus.InvalidParameter
            Return Run(Sub()
                           Dim bmp = GetImage(imageID)
                           bmp.SetResolution(resolution, bmp.VerticalResolution)
                       End Sub)
        End Function

        Public Function SetVerticalResolution(ByVal imageID As Integer, ByVal resolution As Single) As GdPictureStatus
            If resolution <= 0 Then Return GdPictureStatus.InvalidParameter
            Return Run(Sub()
                           Dim bmp = GetImage(imageID)
                           bmp.SetResolution(bmp.HorizontalResolution, resolution)
                       End Sub)
        End Function

        Public Function GetWidthInches(ByVal imageID As Integer) As Single
            Dim bmp = TryImage(imageID)
            If bmp Is Nothing OrElse bmp.HorizontalResolution <= 0 Then Return 0
            Return CSng(bmp.Width / bmp.HorizontalResolution)
        End Function

        Public Function GetHeightInches(ByVal imageID As Integer) As Single
            Dim bmp = TryImage(imageID)
            If bmp Is Nothing OrElse bmp.VerticalResolution <= 0 Then Return 0
            Return CSng(bmp.Height / bmp.VerticalResolution)
        End Function

        Public Function GetBitDepth(ByVal imageID As Integer) As Integer
            Dim bmp = TryImage(imageID)
            If bmp Is Nothing Then Return 0
            Return Image.GetPixelFormatSize(bmp.PixelFormat)
        End Function
#End Region

#Region "Geometry"
        Public Function Resize(ByVal imageID As Integer, ByVal newWidth As Integer, ByVal newHeight As Integer, ByVal interpolation As InterpolationMode) As GdPictureStatus
            If newWidth <= 0 OrElse newHeight <= 0 Then Return GdPictureStatus.InvalidParameter
            Return Run(Sub()
                           Dim src = GetImage(imageID)
                           Dim dst As New Bitmap(newWidth, newHeight, PixelFormat.Format32bppArgb)
                           KeepResolution(dst, src)
                           Using g = Graphics.FromImage(dst)
                               g.InterpolationMode = interpolation
                               g.PixelOffsetMode = PixelOffsetMode.HighQuality
                               g.CompositingMode = CompositingMode.SourceCopy
                               Using ia As New ImageAttributes
                                   ia.SetWrapMode(WrapMode.TileFlipXY)
                                   g.DrawImage(src, New Rectangle(0, 0, newWidth, newHeight), 0, 0, src.Width, src.Height, GraphicsUnit.Pixel, ia)
                               End Using
                           End Using
                           ReplaceImage(imageID, dst)
                       End Sub)
        End Function

        Public Function ResizeHeightRatio(ByVal imageID As Integer, ByVal newHeight As Integer, ByVal interpolation As InterpolationMode) As GdPictureStatus
            Dim w = GetWidth(imageID), h = GetHeight(imageID)
            If h = 0 Then Return GdPictureStatus.InvalidParameter
            Return Resize(imageID, Math.Max(1, CInt(Math.Round(w * newHeight / h))), newHeight, interpolation)
        End Function

        Public Function ResizeWidthRatio(ByVal imageID As Integer, ByVal newWidth As Integer, ByVal interpolation As InterpolationMode) As GdPictureStatus
            Dim w = GetWidth(imageID), h = GetHeight(imageID)
            If w = 0 Then Return GdPictureStatus.InvalidParameter
            Return Resize(imageID, newWidth, Math.Max(1, CInt(Math.Round(h * newWidth / w))), interpolation)
        End Function

        ''' <summary>
        ''' Cuts the image down to the area; an area reaching outside the image is clipped to it.
        ''' </summary>
        Public Function Crop(ByVal imageID As Integer, ByVal left As Integer, ByVal top As Integer, ByVal width As Integer, ByVal height As Integer) As GdPictureStatus
            Dim bmp = TryImage(imageID)
            If bmp Is Nothing Then Return GdPictureStatus.InvalidParameter
            Dim area = ClipArea(bmp, left, top, width, height)
            If area.IsEmpty Then Return GdPictureStatus.InvalidParameter
            Return Run(Sub() ReplaceImage(imageID, CopyArea(bmp, area)))
        End Function

        ''' <summary>
        ''' A new image holding a copy of the area; 0 when the area holds no pixel of the image.
        ''' </summary>
        Public Function CreateClonedGdPictureImageArea(ByVal imageID As Integer, ByVal left As Integer, ByVal top As Integer, ByVal width As Integer, ByVal height As Integer) As Integer
            Dim bmp = TryImage(imageID)
            If bmp Is Nothing Then Return 0
            Dim area = ClipArea(bmp, left, top, width, height)
            If area.IsEmpty Then Return 0
            Return AddImage(CopyArea(bmp, area))
        End Function

        Public Function Rotate(ByVal imageID As Integer, ByVal rotation As RotateFlipType) As GdPictureStatus
            Return Run(Sub() GetImage(imageID).RotateFlip(rotation))
        End Function

        ''' <summary>
        ''' Cuts off the rows and columns at the edges whose pixels are all dark.
        ''' </summary>
        Public Function CropBlackBorders(ByVal imageID As Integer) As GdPictureStatus
            Return Run(Sub()
                           Dim bmp = GetImage(imageID)
                           Dim w = bmp.Width, h = bmp.Height
                           Dim px = ReadPixels(bmp)
                           Dim isDark = Function(x As Integer, y As Integer) As Boolean
                                            Dim c = px(y * w + x)
                                            Return ((c >> 16) And &HFF) < 64 AndAlso ((c >> 8) And &HFF) < 64 AndAlso (c And &HFF) < 64 AndAlso ((c >> 24) And &HFF) > 127
                                        End Function
                           Dim rowDark = Function(y As Integer, x0 As Integer, x1 As Integer) As Boolean
                                             For x = x0 To x1
                                                 If Not isDark(x, y) Then Return False
                                             Next
                                             Return True
                                         End Function
                           Dim colDark = Function(x As Integer, y0 As Integer, y1 As Integer) As Boolean
                                             For y = y0 To y1
                                                 If Not isDark(x, y) Then Return False
                                             Next
                                             Return True
                                         End Function
                           Dim t = 0, b = h - 1, l = 0, r = w - 1
                           While t <= b AndAlso rowDark(t, l, r)
                               t += 1
                           End While
                           While b >= t AndAlso rowDark(b, l, r)
                               b -= 1
                           End While
                           If t > b Then Exit Sub
                           While l <= r AndAlso colDark(l, t, b)
                               l += 1
                           End While
                           While r >= l AndAlso colDark(r, t, b)
                               r -= 1
                           End While
                           If t > 0 OrElse l > 0 OrElse b < h - 1 OrElse r < w - 1 Then
                               ReplaceImage(imageID, CopyArea(bmp, New Rectangle(l, t, r - l + 1, b - t + 1)))
                           End If
                       End Sub)
        End Function
#End Region

#Region "Colour"
        Public Function ConvertTo32BppPARGB(ByVal imageID As Integer) As GdPictureStatus
            Return Run(Sub()
                           Dim bmp = GetImage(imageID)
                           If bmp.PixelFormat <> PixelFormat.Format32bppPArgb Then ReplaceImage(imageID, CopyAs(bmp, PixelFormat.Format32bppPArgb))
                       End Sub)
        End Function

        ''' <summary>
        ''' Every pixel whose channels (alpha, red, green, blue) each lie within threshold of the
        ''' from colour becomes the to colour.
        ''' </summary>
        Public Function SwapColor(ByVal imageID As Integer, ByVal fromColor As Color, ByVal toColor As Color, ByVal threshold As Integer) As GdPictureStatus
            Dim f = fromColor.ToArgb, t = toColor.ToArgb
            Return MapPixels(imageID, Function(c As Integer) As Integer
                                          For shift = 0 To 24 Step 8
                                              If Math.Abs(((c >> shift) And &HFF) - ((f >> shift) And &HFF)) > threshold Then Return c
                                          Next
                                          Return t
                                      End Function)
        End Function

        Public Function FxNegative(ByVal imageID As Integer) As GdPictureStatus
            Return MapPixels(imageID, Function(c As Integer) c Xor &HFFFFFF)
        End Function

        ''' <summary>
        ''' Brightness in percent, -100 (black) to 100 (white).
        ''' </summary>
        Public Function SetBrightness(ByVal imageID As Integer, ByVal brightnessPct As Integer) As GdPictureStatus
            If brightnessPct < -100 OrElse brightnessPct > 100 Then Return GdPictureStatus.InvalidParameter
            Dim delta = brightnessPct * 255 \ 100
            Return MapChannels(imageID, Function(v As Integer) v + delta)
        End Function

        ''' <summary>
        ''' Contrast in percent, -100 (flat grey) to 100 (steepest), about the middle grey.
        ''' </summary>
        Public Function SetContrast(ByVal imageID As Integer, ByVal contrastPct As Integer) As GdPictureStatus
            If contrastPct < -100 OrElse contrastPct > 100 Then Return GdPictureStatus.InvalidParameter
            Dim factor As Double = ((100 + contrastPct) / 100.0) ^ 2
            Return MapChannels(imageID, Function(v As Integer) CInt((v - 128) * factor + 128))
        End Function

        ''' <summary>
        ''' Turns the image into grey levels; soften (0 none) blurs the edges over that many pixels
        ''' so that bitonal strokes come out smooth.
        ''' </summary>
        Public Function ConvertBitonalToGrayScale(ByVal imageID As Integer, ByVal soften As Integer) As GdPictureStatus
            Return Run(Sub()
                           Dim bmp = GetImage(imageID)
                           Dim w = bmp.Width, h = bmp.Height
                           Dim px = ReadPixels(bmp)
                           Dim grey(px.Length - 1) As Integer
                           For i = 0 To px.Length - 1
                               Dim c = px(i)
                               grey(i) = (((c >> 16) And &HFF) * 299 + ((c >> 8) And &HFF) * 587 + (c And &HFF) * 114) \ 1000
                           Next
                           Dim r = Math.Max(0, Math.Min(soften, 10))
                           If r > 0 Then grey = BoxBlur(grey, w, h, r)
                           For i = 0 To px.Length - 1
                               px(i) = (px(i) And &HFF000000) Or (grey(i) << 16) Or (grey(i) << 8) Or grey(i)
                           Next
                           ReplaceImage(imageID, FromPixels(px, w, h, bmp))
                       End Sub)
        End Function

        ''' <summary>
        ''' On a 1-bit image, removes black specks that fit in 2x2 pixels and touch no other black.
        ''' </summary>
        Public Function FxBitonalRemoveIsolatedDots2x2(ByVal imageID As Integer) As GdPictureStatus
            Return Run(Sub()
                           Dim bmp = GetImage(imageID)
                           If bmp.PixelFormat <> PixelFormat.Format1bppIndexed Then Throw New ArgumentException("not a bitonal image")
                           Dim w = bmp.Width, h = bmp.Height
                           Dim blackIndex = If(bmp.Palette.Entries(0).GetBrightness < bmp.Palette.Entries(1).GetBrightness, 0, 1)
                           Dim data = bmp.LockBits(New Rectangle(0, 0, w, h), ImageLockMode.ReadWrite, PixelFormat.Format1bppIndexed)
                           Try
                               Dim stride = data.Stride
                               Dim bits(stride * h - 1) As Byte
                               Marshal.Copy(data.Scan0, bits, 0, bits.Length)
                               Dim black = Function(x As Integer, y As Integer) As Boolean
                                               If x < 0 OrElse y < 0 OrElse x >= w OrElse y >= h Then Return False
                                               Dim bit = (bits(y * stride + (x >> 3)) >> (7 - (x And 7))) And 1
                                               Return bit = blackIndex
                                           End Function
                               Dim remove As New List(Of Point)
                               For y = 0 To h - 1
                                   For x = 0 To w - 1
                                       If black(x, y) Then
                                           ' The speck is the 2x2 block anchored here: black only inside
                                           ' it, and the ring around it all white.
                                           Dim isolated = True
                                           For yy = y - 1 To y + 2
                                               For xx = x - 1 To x + 2
                                                   Dim inside = xx >= x AndAlso xx <= x + 1 AndAlso yy >= y AndAlso yy <= y + 1
                                                   If Not inside AndAlso black(xx, yy) Then isolated = False
                                               Next
                                           Next
                                           If isolated Then remove.Add(New Point(x, y))
                                       End If
                                   Next
                               Next
                               For Each p In remove
                                   For yy = p.Y To Math.Min(p.Y + 1, h - 1)
                                       For xx = p.X To Math.Min(p.X + 1, w - 1)
                                           Dim idx = yy * stride + (xx >> 3)
                                           Dim mask = CByte(1 << (7 - (xx And 7)))
                                           If blackIndex = 1 Then bits(idx) = bits(idx) And Not mask Else bits(idx) = bits(idx) Or mask
                                       Next
                                   Next
                               Next
                               Marshal.Copy(bits, 0, data.Scan0, bits.Length)
                           Finally
                               bmp.UnlockBits(data)
                           End Try
                       End Sub)
        End Function

        ''' <summary>
        ''' Pass-through: the image is left as it is.
        ''' </summary>
        Public Function AutoDeskew(ByVal imageID As Integer) As GdPictureStatus
            If TryImage(imageID) Is Nothing Then Return GdPictureStatus.InvalidParameter
            Return GdPictureStatus.OK
        End Function

        ''' <summary>
        ''' Pass-through: the image is left as it is.
        ''' </summary>
        Public Function RemoveHolePunch(ByVal imageID As Integer) As GdPictureStatus
            If TryImage(imageID) Is Nothing Then Return GdPictureStatus.InvalidParameter
            Return GdPictureStatus.OK
        End Function
#End Region

#Region "Helpers"
        Private Function Run(ByVal work As Action) As GdPictureStatus
            Try
                work()
                Return GdPictureStatus.OK
            Catch ex As ArgumentException
                Return GdPictureStatus.InvalidParameter
            Catch ex As OutOfMemoryException
                Return GdPictureStatus.OutOfMemory
            Catch ex As Exception
                Return GdPictureStatus.GenericError
            End Try
        End Function

        Private Shared Function TryImage(ByVal imageID As Integer) As Bitmap
            Dim bmp As Bitmap = Nothing
            SyncLock pLock
                If imageID <> 0 Then pImages.TryGetValue(imageID, bmp)
            End SyncLock
            Return bmp
        End Function

        Private Function MapPixels(ByVal imageID As Integer, ByVal map As Func(Of Integer, Integer)) As GdPictureStatus
            Return Run(Sub()
                           Dim bmp = GetImage(imageID)
                           Dim px = ReadPixels(bmp)
                           For i = 0 To px.Length - 1
                               px(i) = map(px(i))
                           Next
                           ReplaceImage(imageID, FromPixels(px, bmp.Width, bmp.Height, bmp))
                       End Sub)
        End Function

        Private Function MapChannels(ByVal imageID As Integer, ByVal map As Func(Of Integer, Integer)) As GdPictureStatus
            Dim table(255) As Integer
            For v = 0 To 255
                table(v) = Math.Max(0, Math.Min(255, map(v)))
            Next
            Return MapPixels(imageID, Function(c As Integer) (c And &HFF000000) Or (table((c >> 16) And &HFF) << 16) Or (table((c >> 8) And &HFF) << 8) Or table(c And &HFF))
        End Function

        ''' <summary>
        ''' The pixels as 32-bit ARGB values, row by row.
        ''' </summary>
        Friend Shared Function ReadPixels(ByVal bmp As Bitmap) As Integer()
            Using argb = CopyAs(bmp, PixelFormat.Format32bppArgb)
                Dim data = argb.LockBits(New Rectangle(0, 0, argb.Width, argb.Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
                Try
                    Dim px(argb.Width * argb.Height - 1) As Integer
                    For y = 0 To argb.Height - 1
                        Marshal.Copy(data.Scan0 + y * data.Stride, px, y * argb.Width, argb.Width)
                    Next
                    Return px
                Finally
                    argb.UnlockBits(data)
                End Try
            End Using
        End Function

        ''' <summary>
        ''' A 32-bit ARGB bitmap of the pixels, with the resolution of model.
        ''' </summary>
        Private Shared Function FromPixels(ByVal px() As Integer, ByVal w As Integer, ByVal h As Integer, ByVal model As Bitmap) As Bitmap
            Dim bmp As New Bitmap(w, h, PixelFormat.Format32bppArgb)
            KeepResolution(bmp, model)
            Dim data = bmp.LockBits(New Rectangle(0, 0, w, h), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
            Try
                For y = 0 To h - 1
                    Marshal.Copy(px, y * w, data.Scan0 + y * data.Stride, w)
                Next
            Finally
                bmp.UnlockBits(data)
            End Try
            Return bmp
        End Function

        ''' <summary>
        ''' A copy of the whole image in another pixel format, pixel for pixel.
        ''' </summary>
        Friend Shared Function CopyAs(ByVal src As Image, ByVal format As PixelFormat) As Bitmap
            Dim dst As New Bitmap(src.Width, src.Height, format)
            KeepResolution(dst, src)
            Using g = Graphics.FromImage(dst)
                g.CompositingMode = CompositingMode.SourceCopy
                g.InterpolationMode = InterpolationMode.NearestNeighbor
                g.DrawImage(src, New Rectangle(0, 0, src.Width, src.Height), 0, 0, src.Width, src.Height, GraphicsUnit.Pixel)
            End Using
            Return dst
        End Function

        ''' <summary>
        ''' The image drawn over white, without alpha (for JPEG).
        ''' </summary>
        Private Shared Function Flatten(ByVal src As Bitmap) As Bitmap
            Dim dst As New Bitmap(src.Width, src.Height, PixelFormat.Format24bppRgb)
            KeepResolution(dst, src)
            Using g = Graphics.FromImage(dst)
                g.Clear(Color.White)
                g.DrawImage(src, New Rectangle(0, 0, src.Width, src.Height), 0, 0, src.Width, src.Height, GraphicsUnit.Pixel)
            End Using
            Return dst
        End Function

        Private Shared Function ClipArea(ByVal bmp As Bitmap, ByVal left As Integer, ByVal top As Integer, ByVal width As Integer, ByVal height As Integer) As Rectangle
            If width <= 0 OrElse height <= 0 Then Return Rectangle.Empty
            Dim area = Rectangle.Intersect(New Rectangle(left, top, width, height), New Rectangle(0, 0, bmp.Width, bmp.Height))
            If area.Width <= 0 OrElse area.Height <= 0 Then Return Rectangle.Empty
            Return area
        End Function

        Private Shared Function CopyArea(ByVal bmp As Bitmap, ByVal area As Rectangle) As Bitmap
            Dim dst As Bitmap
            If (bmp.PixelFormat And PixelFormat.Indexed) <> 0 Then
                dst = CopyIndexed(bmp, area)
            Else
                dst = New Bitmap(area.Width, area.Height, PixelFormat.Format32bppArgb)
                Using g = Graphics.FromImage(dst)
                    g.CompositingMode = CompositingMode.SourceCopy
                    g.DrawImage(bmp, New Rectangle(0, 0, area.Width, area.Height), area, GraphicsUnit.Pixel)
                End Using
            End If
            KeepResolution(dst, bmp)
            Return dst
        End Function

        ''' <summary>
        ''' An area of an indexed image in a new bitmap of its format and palette, copied row by row
        ''' (under Mono, Bitmap.Clone gives such images rows a byte too short).
        ''' </summary>
        Private Shared Function CopyIndexed(ByVal src As Bitmap, ByVal area As Rectangle) As Bitmap
            Dim dst As New Bitmap(area.Width, area.Height, src.PixelFormat)
            dst.Palette = src.Palette
            Dim bpp = Image.GetPixelFormatSize(src.PixelFormat)
            Dim sData = src.LockBits(New Rectangle(0, 0, src.Width, src.Height), ImageLockMode.ReadOnly, src.PixelFormat)
            Dim dData = dst.LockBits(New Rectangle(0, 0, area.Width, area.Height), ImageLockMode.WriteOnly, src.PixelFormat)
            Try
                Dim sRow(sData.Stride - 1) As Byte
                Dim dRow(dData.Stride - 1) As Byte
                For y = 0 To area.Height - 1
                    Marshal.Copy(IntPtr.Add(sData.Scan0, (area.Y + y) * sData.Stride), sRow, 0, sRow.Length)
                    Array.Clear(dRow, 0, dRow.Length)
                    For x = 0 To area.Width - 1
                        Dim sBit = (area.X + x) * bpp, dBit = x * bpp
                        Dim value = (sRow(sBit >> 3) >> (8 - bpp - (sBit And 7))) And ((1 << bpp) - 1)
                        dRow(dBit >> 3) = CByte(dRow(dBit >> 3) Or (value << (8 - bpp - (dBit And 7))))
                    Next
                    Marshal.Copy(dRow, 0, IntPtr.Add(dData.Scan0, y * dData.Stride), dRow.Length)
                Next
            Finally
                src.UnlockBits(sData)
                dst.UnlockBits(dData)
            End Try
            Return dst
        End Function

        Private Shared Function BoxBlur(ByVal v() As Integer, ByVal w As Integer, ByVal h As Integer, ByVal r As Integer) As Integer()
            Dim tmp(v.Length - 1) As Integer, res(v.Length - 1) As Integer
            For y = 0 To h - 1
                For x = 0 To w - 1
                    Dim sum = 0, n = 0
                    For xx = Math.Max(0, x - r) To Math.Min(w - 1, x + r)
                        sum += v(y * w + xx)
                        n += 1
                    Next
                    tmp(y * w + x) = sum \ n
                Next
            Next
            For y = 0 To h - 1
                For x = 0 To w - 1
                    Dim sum = 0, n = 0
                    For yy = Math.Max(0, y - r) To Math.Min(h - 1, y + r)
                        sum += tmp(yy * w + x)
                        n += 1
                    Next
                    res(y * w + x) = sum \ n
                Next
            Next
            Return res
        End Function
#End Region
    End Class

End Namespace
