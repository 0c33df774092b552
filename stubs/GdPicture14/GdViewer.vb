' Stand-in for the viewer control of the GdPicture SDK (not served): a double-buffered control that
' shows the current image or PDF page fitted per ZoomMode, lets the user draw a selection rectangle
' with the left mouse button (MouseMode Normal) or shows a magnifier lens under the mouse (Magnify),
' and raises the usual mouse events of a control. It keeps no annotations.
' PageWidth and PageHeight are the size of the page as shown, in screen pixels.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO

Namespace GdPicture14

    ''' <summary>
    ''' Shows one bitmap, always a 32bpp ARGB copy owned and disposed by the viewer, scaled and
    ''' centred by PageArea, which painting, mouse mapping and PageWidth/PageHeight all share. Every
    ''' Display call goes through ShowDocument, which first drops the previous image and selection.
    ''' A PDF is shown only as a single bitmap of its first page, and there is no page navigation,
    ''' whereas GdPicture's viewer shows every page of a PDF. A left-button drag in Normal mode
    ''' stores a selection in document pixels and clears it if it is smaller than 2 pixels either
    ''' way.
    ''' </summary>
    Public Class GdViewer
        Inherits UserControl

        Private Const ScreenDpi As Single = 96.0F
        Private pImage As Bitmap = Nothing
        Private pPdf As GdPicturePDF = Nothing
        Private pPageCount As Integer = 0
        Private pCurrentPage As Integer = 0
        Private pZoomMode As ViewerZoomMode = ViewerZoomMode.ZoomModeFitToViewer
        Private pIgnoreDocumentResolution As Boolean = False
        Private pDisplayQualityAuto As Boolean = True
        Private pMouseMode As ViewerMouseMode = ViewerMouseMode.viewerMouseModeNormal
        Private pMagnifierZoomX As Double = 2
        Private pMagnifierZoomY As Double = 2
        Private pMagnifierWidth As Integer = 200
        Private pMagnifierHeight As Integer = 200
        Private pAnnotationEditorMode As Boolean = False
        Private pSelection As Rectangle = Rectangle.Empty
        Private pDragStart As Point
        Private pDragging As Boolean = False
        Private pMouseAt As Point
        Private pMouseInside As Boolean = False

        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            SetStyle(ControlStyles.Selectable, False)
            TabStop = False
            DoubleBuffered = True
        End Sub

#Region "Properties"
        Public Property ZoomMode() As ViewerZoomMode
            Get
                Return pZoomMode
            End Get
            Set(ByVal value As ViewerZoomMode)
                pZoomMode = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' True sizes the document by its pixels; False by its resolution (inches).
        ''' </summary>
        Public Property IgnoreDocumentResolution() As Boolean
            Get
                Return pIgnoreDocumentResolution
            End Get
            Set(ByVal value As Boolean)
                pIgnoreDocumentResolution = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' True draws with a quicker filter; False always with the best one.
        ''' </summary>
        Public Property DisplayQualityAuto() As Boolean
            Get
                Return pDisplayQualityAuto
            End Get
            Set(ByVal value As Boolean)
                pDisplayQualityAuto = value
                Invalidate()
            End Set
        End Property

        Public Property MouseMode() As ViewerMouseMode
            Get
                Return pMouseMode
            End Get
            Set(ByVal value As ViewerMouseMode)
                pMouseMode = value
                pDragging = False
                Invalidate()
            End Set
        End Property

        Public Property MagnifierZoomX() As Double
            Get
                Return pMagnifierZoomX
            End Get
            Set(ByVal value As Double)
                pMagnifierZoomX = value
            End Set
        End Property

        Public Property MagnifierZoomY() As Double
            Get
                Return pMagnifierZoomY
            End Get
            Set(ByVal value As Double)
                pMagnifierZoomY = value
            End Set
        End Property

        Public Property MagnifierWidth() As Integer
            Get
                Return pMagnifierWidth
            End Get
            Set(ByVal value As Integer)
                pMagnifierWidth = value
            End Set
        End Property

        Public Property MagnifierHeight() As Integer
            Get
                Return pMagnifierHeight
            End Get
            Set(ByVal value As Integer)
                pMagnifierHeight = value
            End Set
        End Property

        Public ReadOnly Property PageCount() As Integer
            Get
                Return pPageCount
            End Get
        End Property

        Public ReadOnly Property CurrentPage() As Integer
            Get
                Return pCurrentPage
            End Get
        End Property

        Public ReadOnly Property PageWidth() As Double
            Get
                Return PageArea().Width
            End Get
        End Property

        Public ReadOnly Property PageHeight() As Double
            Get
                Return PageArea().Height
            End Get
        End Property
#End Region

#Region "Display"
        Public Function DisplayFromGdPictureImage(ByVal imageID As Integer) As GdPictureStatus
            Dim src As Bitmap
            Try
                src = GdPictureImaging.GetImage(imageID)
            Catch ex As ArgumentException
                Return GdPictureStatus.InvalidParameter
            End Try
            Return ShowDocument(GdPictureImaging.CopyAs(src, PixelFormat.Format32bppArgb), Nothing)
        End Function

        Public Function DisplayFromBitmap(ByVal bmp As Bitmap) As GdPictureStatus
            If bmp Is Nothing Then Return GdPictureStatus.InvalidParameter
            Return ShowDocument(GdPictureImaging.CopyAs(bmp, PixelFormat.Format32bppArgb), Nothing)
        End Function

        ''' <summary>
        ''' Shows an image file, or the first page of a PDF file.
        ''' </summary>
        Public Function DisplayFromFile(ByVal filePath As String) As GdPictureStatus
            Try
                Using fs As New FileStream(GdPictureImaging.LocalPath(filePath), FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    Using img As New Bitmap(fs)
                        Return ShowDocument(GdPictureImaging.CopyAs(img, PixelFormat.Format32bppArgb), Nothing)
                    End Using
                End Using
            Catch ex As FileNotFoundException
                Return GdPictureStatus.FileNotFound
            Catch ex As DirectoryNotFoundException
                Return GdPictureStatus.FileNotFound
            Catch ex As ArgumentException
                Dim pdf As New GdPicturePDF
                If pdf.LoadFromFile(filePath, False) <> GdPictureStatus.OK Then Return GdPictureStatus.UnsupportedImageFormat
                Return DisplayFromGdPicturePDF(pdf)
            End Try
        End Function

        ''' <summary>
        ''' Shows the PDF's first page, rendered to fit the viewer's height.
        ''' </summary>
        Public Function DisplayFromGdPicturePDF(ByVal pdf As GdPicturePDF) As GdPictureStatus
            If pdf Is Nothing OrElse Not pdf.IsLoaded OrElse pdf.GetPageCount() < 1 Then Return GdPictureStatus.PdfNotLoaded
            Try
                Dim pts = pdf.PageSize(1)
                ' The page is rendered once, scaled to the control's height and clamped to 72–300
                ' dpi; later zooming stretches that bitmap. For example, a control 600 pixels high
                ' and a 792-point page give 72*600/792, about 54.5, which is raised to 72.
                Dim dpi = CSng(Math.Max(72.0, Math.Min(300.0, 72.0 * Math.Max(Height, 100) / Math.Max(1.0F, pts.Height))))
                Return ShowDocument(pdf.RenderPage(1, dpi, True, PixelFormat.Format32bppArgb), pdf)
            Catch ex As Exception
                Return GdPictureStatus.GenericError
            End Try
        End Function

        Public Function SetZoomFitViewer() As GdPictureStatus
            ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
            Return GdPictureStatus.OK
        End Function

        Public Sub Clear()
            Drop()
        End Sub

        Public Sub CloseDocument()
            Drop()
        End Sub

        Private Function ShowDocument(ByVal bmp As Bitmap, ByVal pdf As GdPicturePDF) As GdPictureStatus
            Drop()
            pImage = bmp
            pPdf = pdf
            pPageCount = If(pdf Is Nothing, 1, pdf.GetPageCount())
            pCurrentPage = 1
            Invalidate()
            Return GdPictureStatus.OK
        End Function

        Private Sub Drop()
            If pImage IsNot Nothing Then pImage.Dispose()
            pImage = Nothing
            pPdf = Nothing
            pPageCount = 0
            pCurrentPage = 0
            pSelection = Rectangle.Empty
            pDragging = False
            Invalidate()
        End Sub
#End Region

#Region "Selection and annotations"
        ''' <summary>
        ''' The rectangle the user drew, in document pixels; all 0 when there is none.
        ''' </summary>
        Public Sub GetRectCoordinatesOnDocument(ByRef left As Integer, ByRef top As Integer, ByRef width As Integer, ByRef height As Integer)
            left = pSelection.Left
            top = pSelection.Top
            width = pSelection.Width
            height = pSelection.Height
        End Sub

        Public Sub ClearRect()
            pSelection = Rectangle.Empty
            pDragging = False
            Invalidate()
        End Sub

        Public Sub SetAnnotationEditorMode(ByVal editorMode As Boolean)
            ' The flag is stored but nothing in this stub reads it, so it changes no behaviour.
            pAnnotationEditorMode = editorMode
        End Sub

        Public Function GetAnnotationCount() As Integer
            ' This stub always returns 0, unlike GdPicture's viewer, which counts the annotations
            ' on the shown page.
            Return 0
        End Function

        Public Function DeleteAnnotation(ByVal annotationIdx As Integer) As GdPictureStatus
            ' This stub fails for every index because it keeps no annotations.
            Return GdPictureStatus.InvalidParameter
        End Function

        Public Function SaveAnnotationsToPage() As GdPictureStatus
            ' This stub reports success without writing anything to the page.
            Return GdPictureStatus.OK
        End Function
#End Region

#Region "Drawing"
        ''' <summary>
        ''' Where the page is drawn in the control, per ZoomMode, centred.
        ''' </summary>
        Private Function PageArea() As RectangleF
            If pImage Is Nothing Then Return RectangleF.Empty
            Dim docW As Double = pImage.Width, docH As Double = pImage.Height
            If Not pIgnoreDocumentResolution AndAlso pImage.HorizontalResolution > 0 AndAlso pImage.VerticalResolution > 0 Then
                docW = pImage.Width * ScreenDpi / pImage.HorizontalResolution
                docH = pImage.Height * ScreenDpi / pImage.VerticalResolution
            End If
            Dim cw = ClientSize.Width, ch = ClientSize.Height
            Dim w As Double = docW, h As Double = docH
            If pZoomMode <> ViewerZoomMode.ZoomMode100 AndAlso docW > 0 AndAlso docH > 0 Then
                Dim scale = Math.Min(cw / docW, ch / docH)
                w = docW * scale
                h = docH * scale
            End If
            Return New RectangleF(CSng(Math.Max(0, (cw - w) / 2)), CSng(Math.Max(0, (ch - h) / 2)), CSng(w), CSng(h))
        End Function

        Private Function ToDocument(ByVal p As Point) As Point
            Dim area = PageArea()
            If area.Width <= 0 OrElse area.Height <= 0 Then Return Point.Empty
            Dim x = CInt((p.X - area.X) * pImage.Width / area.Width)
            Dim y = CInt((p.Y - area.Y) * pImage.Height / area.Height)
            Return New Point(Math.Max(0, Math.Min(pImage.Width, x)), Math.Max(0, Math.Min(pImage.Height, y)))
        End Function

        Private Function ToScreen(ByVal r As Rectangle) As RectangleF
            Dim area = PageArea()
            Dim sx = area.Width / pImage.Width, sy = area.Height / pImage.Height
            Return New RectangleF(area.X + r.X * sx, area.Y + r.Y * sy, r.Width * sx, r.Height * sy)
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If pImage Is Nothing Then Exit Sub
            Dim g = e.Graphics
            g.InterpolationMode = If(pDisplayQualityAuto, InterpolationMode.Bilinear, InterpolationMode.HighQualityBicubic)
            g.PixelOffsetMode = PixelOffsetMode.Half
            g.DrawImage(pImage, PageArea(), New RectangleF(0, 0, pImage.Width, pImage.Height), GraphicsUnit.Pixel)
            If Not pSelection.IsEmpty Then
                Using pen As New Pen(Color.Blue, 1)
                    pen.DashStyle = DashStyle.Dash
                    Dim r = ToScreen(pSelection)
                    g.DrawRectangle(pen, r.X, r.Y, r.Width, r.Height)
                End Using
            End If
            If pMouseMode = ViewerMouseMode.viewerMouseModeMagnify AndAlso pMouseInside Then
                Dim area = PageArea()
                If area.Contains(pMouseAt) Then
                    Dim lens As New Rectangle(pMouseAt.X - pMagnifierWidth \ 2, pMouseAt.Y - pMagnifierHeight \ 2, pMagnifierWidth, pMagnifierHeight)
                    Dim centre = ToDocument(pMouseAt)
                    Dim srcW = pMagnifierWidth * pImage.Width / area.Width / Math.Max(0.1, pMagnifierZoomX)
                    Dim srcH = pMagnifierHeight * pImage.Height / area.Height / Math.Max(0.1, pMagnifierZoomY)
                    Dim src As New RectangleF(CSng(centre.X - srcW / 2), CSng(centre.Y - srcH / 2), CSng(srcW), CSng(srcH))
                    g.FillRectangle(New SolidBrush(BackColor), lens)
                    g.DrawImage(pImage, lens, src, GraphicsUnit.Pixel)
                    g.DrawRectangle(Pens.Gray, lens)
                End If
            End If
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Left AndAlso pMouseMode = ViewerMouseMode.viewerMouseModeNormal AndAlso pImage IsNot Nothing Then
                pDragStart = ToDocument(e.Location)
                pDragging = True
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            pMouseAt = e.Location
            pMouseInside = True
            If pDragging Then
                Dim p = ToDocument(e.Location)
                pSelection = Rectangle.FromLTRB(Math.Min(p.X, pDragStart.X), Math.Min(p.Y, pDragStart.Y), Math.Max(p.X, pDragStart.X), Math.Max(p.Y, pDragStart.Y))
                Invalidate()
            ElseIf pMouseMode = ViewerMouseMode.viewerMouseModeMagnify Then
                Invalidate()
            End If
            MyBase.OnMouseMove(e)
        End Sub

        ''' <summary>
        ''' Ends a drag; a click without a drag clears the selection.
        ''' </summary>
        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            If pDragging Then
                pDragging = False
                Dim p = ToDocument(e.Location)
                pSelection = Rectangle.FromLTRB(Math.Min(p.X, pDragStart.X), Math.Min(p.Y, pDragStart.Y), Math.Max(p.X, pDragStart.X), Math.Max(p.Y, pDragStart.Y))
                If pSelection.Width < 2 OrElse pSelection.Height < 2 Then pSelection = Rectangle.Empty
                Invalidate()
            End If
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            pMouseInside = False
            If pMouseMode = ViewerMouseMode.viewerMouseModeMagnify Then Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso pImage IsNot Nothing Then
                pImage.Dispose()
                pImage = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub
#End Region
    End Class

End Namespace
