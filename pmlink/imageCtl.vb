''' <summary>
''' Wraps a GdPicture viewer plus two GdPicture engines, one for raster images and one for PDF
''' documents, to load sheet-music pages from image files or rendered PDF pages, recolour them, size
''' the viewer and save results. Everything revolves around one image handle, p_CurrentImage, where
''' 0 means no image: loaders release the previous handle, create a new one, optionally run the
''' colour pipeline (negative, white to transparent or background, black to text colour) and pass it
''' to the viewer. PDF page methods act on the shared PDF object, so a document must first be loaded
''' through openPDF or openPDFAF. Viewer width comes from pPages and pintExtraWidth, which split the
''' parent's width into equal slots. Many library calls sit in Try blocks that swallow exceptions,
''' leaving the handle at 0 or the image unchanged instead of raising.
''' </summary>
Public Class imagectl
    ''' <summary>
    ''' Display modes held in dispType as a plain Integer; the display methods below only ever
    ''' assign musicdisplay.
    ''' </summary>
    Public Enum FType
        chordsdisplay = 0
        musicdisplay = 1
        bothdisplay = 2
    End Enum
    ''' <summary>
    ''' Handle of the image this control currently owns; 0 means none, and the release paths test it
    ''' so releasing twice does nothing.
    ''' </summary>
    Dim p_CurrentImage As Integer = 0
    ''' <summary>
    ''' Raster engine used for every pixel operation, resize, save and size query on image handles.
    ''' </summary>
    Dim oGdPictureImaging As New GdPicture11.GdPictureImaging
    ''' <summary>
    ''' Single PDF document shared by the open, text and render methods; page selection on it
    ''' persists between calls.
    ''' </summary>
    Dim oGdPicturePDF As New GdPicture11.GdPicturePDF
    ''' <summary>
    ''' Ratio of viewer height to image height, set by setWidthbyImage to predict how wide the image
    ''' will appear once scaled to the viewer's height.
    ''' </summary>
    Dim hr As Double
    ''' <summary>
    ''' Number of equal slots the parent's width is divided into; set only by the constructors that
    ''' take noPerPage, so it stays 0 after the parameterless one.
    ''' </summary>
    Dim pPages As Integer
    ''' <summary>
    ''' Pixels of the parent's width kept back for other controls before the remainder is split into
    ''' slots.
    ''' </summary>
    Dim pintExtraWidth As Integer
    Private pAnnotActive As Boolean = False
    Private pMagnify As Boolean = False
    Private pdispType As Integer = 0
    Private pPageNo As Integer
    Private pAnnotPath As String
    Private pAnnotLoaded As Boolean = False
    Private pAnnoteEditing As Boolean = False
    Private pImagePath As String = ""
    Private pUseMusicColour As Boolean
    ''' <summary>
    ''' Viewer control that shows the current image or PDF; each constructor creates a fresh one.
    ''' </summary>
    Private ppb As GdPicture11.GdViewer
    ''' <summary>
    ''' Cached size and resolution of the last colour-processed load; only the three
    ''' colour-processing display methods refresh these.
    ''' </summary>
    Private pimgHeight As Integer = 0
    Private pimgWidth As Integer = 0
    Private pimgHeightInches As Double = 0
    Private pimgWidthInches As Double = 0
    Private phRes As Integer = 0
    Private pvRes As Integer = 0
    Private pImgIndex As Integer = 0

    Public Property ImgIndex() As Integer
        Get
            Return pImgIndex
        End Get
        Set(ByVal value As Integer)
            pImgIndex = value
        End Set
    End Property
    Public Property vRes() As Integer
        Get
            Return pvRes
        End Get
        Set(ByVal value As Integer)
            pvRes = value
        End Set
    End Property
    Public Property hRes() As Integer
        Get
            Return phRes
        End Get
        Set(ByVal value As Integer)
            phRes = value
        End Set
    End Property
    Public Property imgHeightInches() As Double
        Get
            Return pimgHeightInches
        End Get
        Set(ByVal value As Double)
            pimgHeightInches = value
        End Set
    End Property
    Public Property imgWidthInches() As Double
        Get
            Return pimgWidthInches
        End Get
        Set(ByVal value As Double)
            pimgWidthInches = value
        End Set
    End Property
    Public Property imgHeight() As Integer
        Get
            Return pimgHeight
        End Get
        Set(ByVal value As Integer)
            pimgHeight = value
        End Set
    End Property
    Public Property imgWidth() As Integer
        Get
            Return pimgWidth
        End Get
        Set(ByVal value As Integer)
            pimgWidth = value
        End Set
    End Property
    Property mypb() As GdPicture11.GdViewer
        Get
            Return ppb
        End Get
        Set(ByVal value As GdPicture11.GdViewer)
            ppb = value
        End Set
    End Property
    Public Property UseMusicColour() As Boolean
        Get
            Return pUseMusicColour
        End Get
        Set(ByVal value As Boolean)
            pUseMusicColour = value
        End Set
    End Property
    Public Property ImagePath() As String
        Get
            Return pImagePath
        End Get
        Set(ByVal value As String)
            pImagePath = value
        End Set
    End Property
    Public Property AnnoteEditing() As Boolean
        Get
            Return pAnnoteEditing
        End Get
        Set(ByVal value As Boolean)
            pAnnoteEditing = value
        End Set
    End Property
    Public Property AnnotLoaded() As Boolean
        Get
            Return pAnnotLoaded
        End Get
        Set(ByVal value As Boolean)
            pAnnotLoaded = value
        End Set
    End Property
    ''' <summary>
    ''' Setting this applies the magnifier to the viewer at once through setMagnifier, so the viewer
    ''' must already exist, which every constructor ensures.
    ''' </summary>
    Public Property MagnifyOn() As Boolean
        Get
            Return pMagnify
        End Get
        Set(ByVal value As Boolean)
            pMagnify = value
            setMagnifier()
        End Set
    End Property
    Public Property AnnotPath() As String
        Get
            Return pAnnotPath
        End Get
        Set(ByVal value As String)
            pAnnotPath = value
        End Set
    End Property
    Public Property songPageNo() As Integer
        Get
            Return pPageNo
        End Get
        Set(ByVal value As Integer)
            pPageNo = value
        End Set
    End Property
    Public Property dispType() As Integer
        Get
            Return pdispType
        End Get
        Set(ByVal value As Integer)
            pdispType = value
        End Set
    End Property
    Public Property AnnotateMe() As Boolean
        Get
            Return pAnnotActive
        End Get
        Set(ByVal value As Boolean)
            pAnnotActive = value
        End Set
    End Property
    Public Property intExtraWidth() As Integer
        Get
            Return pintExtraWidth
        End Get
        Set(ByVal value As Integer)
            pintExtraWidth = value
        End Set
    End Property
    ''' <summary>
    ''' Exposes the raw handle; assigning it neither releases the previous image nor refreshes the
    ''' viewer.
    ''' </summary>
    Public Property ctl_CurrentImage() As Integer
        Get
            Return p_CurrentImage
        End Get
        Set(ByVal value As Integer)
            p_CurrentImage = value
        End Set
    End Property
    ''' <summary>
    ''' Converts the current image to 32-bit premultiplied ARGB so it can carry alpha, then replaces
    ''' near-white pixels (within sThreshold) either with transparency or with the background
    ''' colour. Errors are swallowed, leaving the image as far as it got.
    ''' </summary>
    Public Sub setTransparency(ByVal sThreshold As Integer, ByVal bColour As Color, ByVal tColour As Color)
        Try
            oGdPictureImaging.ConvertTo32BppPARGB(p_CurrentImage)

            ' And binds tighter than Or, so white becomes transparent when the background is close
            ' to black, or when the text colour is clearly not black; only a distinctly non-black
            ' background with near-black text paints white as bColour.
            If Not coloursDifferent(bColour, Color.Black) Or coloursDifferent(tColour, Color.Black) And (tColour <> Color.Black) Then

                oGdPictureImaging.SwapColor(p_CurrentImage, Color.White, Color.Transparent, sThreshold)
            Else

                oGdPictureImaging.SwapColor(p_CurrentImage, Color.White, bColour, sThreshold)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Scores two colours by summing absolute RGB channel differences, doubling and dividing by
    ''' 255, then rounding with CInt; a score of 0 or 1 counts as the same colour.
    ''' </summary>
    Private Function coloursDifferent(ByVal color1 As Color, ByVal color2 As Color) As Boolean

        Dim intDiff, rDiff, gDiff, bDiff As Integer
        rDiff = Math.Abs(CInt(color1.R - color2.R))
        gDiff = Math.Abs(CInt(color1.G - color2.G))
        bDiff = Math.Abs(CInt(color1.B - color2.B))
        ' Worked example: a total difference of 191 gives 382/255 = 1.498, rounding to 1 (same);
        ' 192 gives 1.506, rounding to 2 (different). Pure black against pure red scores 2 and
        ' counts as different.
        intDiff = CInt((2 * (rDiff + gDiff + bDiff) / 255))
        If intDiff <= 1 Then Return False Else Return True
    End Function
    ''' <summary>
    ''' Swaps prevcolor for curcolor across the current image with a fixed tolerance of 50;
    ''' identical colours skip the pass, and engine errors are swallowed.
    ''' </summary>
    Public Sub setBlackColour(ByVal prevcolor As Color, ByVal curcolor As Color)

        Try
            If prevcolor <> curcolor Then

                oGdPictureImaging.SwapColor(p_CurrentImage, prevcolor, curcolor, 50)
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Loads a file as the current image, forces it to a square of at most intMax pixels per side
    ''' and shows it in the viewer; a load failure leaves the handle at 0 and the viewer untouched.
    ''' </summary>
    Public Sub resizeLinkIcon(ByVal intMax As Integer, ByVal strFilepath As String)
        pImagePath = strFilepath
        ppb.BorderStyle = BorderStyle.None
        releaseImage()
        p_CurrentImage = oGdPictureImaging.CreateGdPictureImageFromFile(strFilepath)
        If p_CurrentImage <> 0 Then

            Dim oldHeight As Integer = oGdPictureImaging.GetHeight(p_CurrentImage)
            Dim oldWidth As Integer = oGdPictureImaging.GetWidth(p_CurrentImage)
            Dim newWidth As Integer = 0
            Dim oldHRes As Single = oGdPictureImaging.GetHorizontalResolution(p_CurrentImage)
            Dim oldVrES As Single = oGdPictureImaging.GetVerticalResolution(p_CurrentImage)
            ' The resolution on the longer axis is scaled by the short-to-long ratio; for a
            ' 300-wide, 200-high image at 96 DPI the vertical resolution becomes 96 * 200/300 =
            ' 64.
            If oldHeight > oldWidth Then
                oGdPictureImaging.SetHorizontalResolution(p_CurrentImage, oldHRes * (oldWidth / oldHeight))
            ElseIf oldWidth > oldHeight Then
                oGdPictureImaging.SetVerticalResolution(p_CurrentImage, oldVrES * (oldHeight / oldWidth))
            End If
            ' Chooses the side length: both sides over intMax gives intMax (300x200 with intMax
            ' 100 becomes 100x100); only height over keeps the width; only width over uses the
            ' height; both within uses the shorter side.
            If oldHeight > intMax Then
                If oldWidth > intMax Then
                    newWidth = intMax
                Else
                    newWidth = oldWidth
                End If
            ElseIf oldWidth > intMax Then
                newWidth = oldHeight
            Else
                If oldHeight > oldWidth Then
                    newWidth = oldWidth
                ElseIf oldHeight = oldWidth Then
                    ' A square image already within intMax keeps newWidth 0 and is not resized.
                    newWidth = 0
                Else
                    newWidth = oldHeight
                End If
            End If
            If newWidth > 0 Then
                oGdPictureImaging.Resize(p_CurrentImage, newWidth, newWidth, Drawing2D.InterpolationMode.HighQualityBicubic)
            End If
            ppb.DisplayFromGdPictureImage(p_CurrentImage)
        End If
    End Sub
    ''' <summary>
    ''' Encodes the current image into a new byte array using the engine's SaveAsByteArray; on
    ''' failure the result stays Nothing, so callers must check for it.
    ''' </summary>
    Public Function getImageBytes() As Byte()
        Dim myimage() As Byte = Nothing
        Dim lBuffer As Integer
        Try
            oGdPictureImaging.SaveAsByteArray(p_CurrentImage, myimage, lBuffer, 40, 100)
        Catch ex As Exception

        End Try
        Return myimage
    End Function
    ''' <summary>
    ''' Sizes the viewer's width and chooses its zoom mode from the current image and the slot width
    ''' (parent width minus pintExtraWidth, divided by pPages). With a valid image the viewer
    ''' shrinks to the image's scaled width when that is narrower than the slot, except outside
    ''' annotation editing with a single slot, where the full slot is always used.
    ''' </summary>
    Public Sub setWidthbyImage(ByVal viewfit As Boolean)
        Dim intImageHeight As Integer
        intImageHeight = oGdPictureImaging.GetHeight(p_CurrentImage)
        If intImageHeight > 0 And pPages > 0 And p_CurrentImage <> 0 Then

            ' Example: viewer height 600, image 1000x1600 gives hr 0.375 and a scaled width of
            ' 375; with parent 1000, extra 100 and 2 slots the slot is 450, so the viewer becomes
            ' 375 wide.
            hr = (ppb.Height) / (oGdPictureImaging.GetHeight(p_CurrentImage))
            If Not pAnnoteEditing And pPages <= 1 Then
                ppb.Width = ((ppb.Parent.Width - pintExtraWidth)) \ pPages
            Else
                If (oGdPictureImaging.GetWidth(p_CurrentImage) * hr) < (((ppb.Parent.Width - pintExtraWidth)) \ pPages) Then
                    ppb.Width = (oGdPictureImaging.GetWidth(p_CurrentImage) * hr)
                Else
                    ppb.Width = ((ppb.Parent.Width - pintExtraWidth)) \ pPages
                End If
            End If
            ' Without viewfit, an image smaller than the viewer in both directions uses Fit, and
            ' anything larger falls back to FitEx.
            If viewfit = True Then
                ppb.ZoomMode = GdPicture11.ViewerZoomMode.viewerZoomModeFitEx
            Else
                If oGdPictureImaging.GetWidth(p_CurrentImage) < ppb.Width And oGdPictureImaging.GetHeight(p_CurrentImage) < ppb.Height Then
                    ppb.ZoomMode = GdPicture11.ViewerZoomMode.viewerZoomModeFit
                Else
                    ppb.ZoomMode = GdPicture11.ViewerZoomMode.viewerZoomModeFitEx
                End If
            End If


        Else
            ' With no image or no slot count, the viewer takes a slot width, or the whole free
            ' width when pPages is 0 so the integer division never runs on 0.
            If pPages > 0 Then
                ppb.Width = ((ppb.Parent.Width - pintExtraWidth)) \ pPages
            Else
                ppb.Width = (ppb.Parent.Width - pintExtraWidth)
            End If
            If viewfit = True Then
                ppb.ZoomMode = GdPicture11.ViewerZoomMode.viewerZoomModeFitEx
            Else
                ppb.ZoomMode = GdPicture11.ViewerZoomMode.viewerZoomModeFit
            End If
        End If
        ' Only Fit mode ignores the document's stored resolution; FitEx keeps it.
        If ppb.ZoomMode = GdPicture11.ViewerZoomMode.viewerZoomModeFit Then
            ppb.IgnoreDocumentResolution = True
        Else
            ppb.IgnoreDocumentResolution = False
        End If
    End Sub
    ''' <summary>
    ''' Reapplies the zoom choice from setWidthbyImage without changing the viewer width, for
    ''' example after the image or viewer size changes.
    ''' </summary>
    Public Sub resetImgZoomMode(ByVal bFit As Boolean)

        If bFit = True Then
            ppb.ZoomMode = GdPicture11.ViewerZoomMode.viewerZoomModeFitEx
        Else
            If oGdPictureImaging.GetWidth(p_CurrentImage) < ppb.Width And oGdPictureImaging.GetHeight(p_CurrentImage) < ppb.Height Then
                ppb.ZoomMode = GdPicture11.ViewerZoomMode.viewerZoomModeFit
            Else
                ppb.ZoomMode = GdPicture11.ViewerZoomMode.viewerZoomModeFitEx
            End If
        End If
        If ppb.ZoomMode = GdPicture11.ViewerZoomMode.viewerZoomModeFit Then
            ppb.IgnoreDocumentResolution = True
        Else
            ppb.IgnoreDocumentResolution = False
        End If
    End Sub
    ''' <summary>
    ''' Forces FitEx and a plain slot width; relies on pPages having been set by a constructor
    ''' taking noPerPage.
    ''' </summary>
    Public Sub setWidthbyChords()
        ppb.ZoomMode = GdPicture11.ViewerZoomMode.viewerZoomModeFitEx
        ppb.Width = ((ppb.Parent.Width - pintExtraWidth)) \ pPages
    End Sub

    ''' <summary>
    ''' Frees the current image, closes any document in the viewer, clears it and removes all
    ''' annotations. Each stage has its own Try, so a failed release still lets the viewer be
    ''' cleared.
    ''' </summary>
    Public Sub clearImage()
        If p_CurrentImage <> 0 Then
            Try
                oGdPictureImaging.ReleaseGdPictureImage(p_CurrentImage)
                p_CurrentImage = 0
            Catch ex As Exception

            End Try
        End If

        Try
            If ppb.PageCount <> 0 Then
                ppb.CloseDocument()
            End If
            ppb.Clear()
            Dim intI As Integer
            ' The For bound is read once, so the loop deletes index 0 exactly as many times as
            ' there were annotations at the start, each deletion shifting the rest down; the
            ' emptied set is then saved back to the page.
            If ppb.GetAnnotationCount() > 0 Then
                For intI = 1 To ppb.GetAnnotationCount()

                    ppb.DeleteAnnotation(0)
                Next
                ppb.SaveAnnotationsToPage()
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Turns the mouse into a 2x magnifier whose lens is capped at 200 by 200 pixels or at the
    ''' viewer's own size, whichever is smaller; switching off restores normal mouse mode.
    ''' </summary>
    Private Sub setMagnifier()
        If pMagnify = True Then
            ppb.MouseMode = GdPicture11.ViewerMouseMode.viewerMouseModeMagnify
            ppb.MagnifierZoomX = 2
            ppb.MagnifierZoomY = 2
            If ppb.Height > 200 Then
                ppb.MagnifierHeight = 200
            Else
                ppb.MagnifierHeight = ppb.Height
            End If
            If ppb.Width > 200 Then
                ppb.MagnifierWidth = 200
            Else
                ppb.MagnifierWidth = ppb.Width
            End If
        Else
            ppb.MouseMode = GdPicture11.ViewerMouseMode.viewerMouseModeNormal
        End If
    End Sub
    ''' <summary>
    ''' Registers the GdPicture license before building the viewer; the viewer has no parent or size
    ''' yet, and pPages stays 0.
    ''' </summary>
    Public Sub New()


        Dim myLicenseManager As GdPicture11.LicenseManager = New GdPicture11.LicenseManager()
        myLicenseManager.RegisterKEY("YOUR_GDPICTURE_LICENSE_KEY")
        ppb = New GdPicture11.GdViewer()
        ppb.DisplayQualityAuto = False

    End Sub
    ''' <summary>
    ''' Creates the viewer inside ctlParent at the given top and height, anchored top and bottom so
    ''' it stretches vertically with the parent, with white background, FitEx zoom and annotation
    ''' editing off.
    ''' </summary>
    Public Sub New(ByVal intTop As Integer, ByVal intHeight As Integer, ByVal ctlParent As Control, ByVal noPerPage As Integer)

        Dim myLicenseManager As GdPicture11.LicenseManager = New GdPicture11.LicenseManager()
        myLicenseManager.RegisterKEY("YOUR_GDPICTURE_LICENSE_KEY")
        ppb = New GdPicture11.GdViewer()
        ppb.DisplayQualityAuto = False
        pPages = noPerPage
        With ppb
            .Parent = ctlParent
            .ZoomMode = GdPicture11.ViewerZoomMode.viewerZoomModeFitEx
            .Top = intTop
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom
            .Height = intHeight

            .BackColor = System.Drawing.Color.White
            .SetAnnotationEditorMode(False)

        End With
        pAnnoteEditing = False

    End Sub
    ''' <summary>
    ''' Same setup as the previous constructor but without a parent, so width-setting methods need
    ''' ppb.Parent assigned before use because they read its width.
    ''' </summary>
    Public Sub New(ByVal intTop As Integer, ByVal intHeight As Integer, ByVal noPerPage As Integer)

        Dim myLicenseManager As GdPicture11.LicenseManager = New GdPicture11.LicenseManager()
        myLicenseManager.RegisterKEY("YOUR_GDPICTURE_LICENSE_KEY")
        ppb = New GdPicture11.GdViewer()
        ppb.DisplayQualityAuto = False
        pPages = noPerPage
        With ppb
            .ZoomMode = GdPicture11.ViewerZoomMode.viewerZoomModeFitEx
            .Top = intTop
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom
            .Height = intHeight
            .BackColor = System.Drawing.Color.White
            .SetAnnotationEditorMode(False)

        End With

        pAnnoteEditing = False
    End Sub

    ''' <summary>
    ''' Returns text inside the given rectangle on the PDF's currently selected page, or an empty
    ''' string if the call throws.
    ''' </summary>
    Public Function getTextareaPDF(ByVal sl As Single, ByVal st As Single, ByVal sw As Single, ByVal sh As Single) As String
        Dim strPDFText As String
        strPDFText = ""
        Try

            strPDFText = oGdPicturePDF.GetPageTextArea(sl, st, sw, sh)

        Catch ex As Exception

        End Try
        Return strPDFText
    End Function
    ''' <summary>
    ''' Returns all text on the PDF's currently selected page, or an empty string if the call
    ''' throws.
    ''' </summary>
    Public Function getTextPDF() As String
        Dim strPDFText As String
        strPDFText = ""
        Try

            strPDFText = oGdPicturePDF.GetPageText()

        Catch ex As Exception

        End Try
        Return strPDFText
    End Function
    ''' <summary>
    ''' Loads the PDF into the shared document object and shows it in the viewer only when loading
    ''' reports OK; the status is returned either way so callers can report failures.
    ''' </summary>
    Public Function openPDF(ByVal PDFPath As String) As GdPicture11.GdPictureStatus
        '//Load the Pdf file
        Dim myStatus As GdPicture11.GdPictureStatus = oGdPicturePDF.LoadFromFile(PDFPath, False)
        '//Display the Pdf file
        If (myStatus = GdPicture11.GdPictureStatus.OK) Then

            ppb.DisplayFromGdPicturePDF(oGdPicturePDF)
        End If
        Return myStatus
    End Function
    ''' <summary>
    ''' Like openPDF, but normalizes every page before display; a failure on one page is swallowed
    ''' so the rest still get processed.
    ''' </summary>
    Public Function openPDFAF(ByVal PDFPath As String) As GdPicture11.GdPictureStatus
        '//Load the Pdf file
        Dim myStatus As GdPicture11.GdPictureStatus = oGdPicturePDF.LoadFromFile(PDFPath, False)
        '//Display the Pdf file
        If (myStatus = GdPicture11.GdPictureStatus.OK) Then
            Dim i As Integer
            If oGdPicturePDF IsNot Nothing Then

                For i = 1 To oGdPicturePDF.GetPageCount()
                    Try
                        oGdPicturePDF.SelectPage(i)
                        oGdPicturePDF.NormalizePage()
                    Catch ex As Exception

                    End Try
                Next
                ' After the For loop i is one past the page count, so this reselects page 1
                ' whenever at least one page was visited, leaving later page-dependent calls on
                ' the first page.
                If oGdPicturePDF.GetPageCount > 0 And i > 1 Then
                    oGdPicturePDF.SelectPage(1)
                End If
            End If
            ppb.DisplayFromGdPicturePDF(oGdPicturePDF)
        End If
        Return myStatus
    End Function
    Public Sub closePDF()
        Try
            oGdPicturePDF.CloseDocument()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Renders one PDF page to a new image handle that the caller owns and must release;
    ''' p_CurrentImage is not touched. Rendering retries at 100 DPI if the requested DPI fails, and
    ''' returns 0 if both fail or the page cannot be selected. A nonzero result then gets optional
    ''' grayscale conversion and, when bchgcolor is set, the same colour pipeline as the display
    ''' methods.
    ''' </summary>
    Public Function returnImageFromPDF(ByVal intDPI As Integer, ByVal boolGrayscale As Boolean, ByVal intSoften As Integer, ByVal intPage As Integer, ByVal intThreshold As Integer, ByVal bcolor As Color, ByVal tcolor As Color, ByVal bchgcolor As Boolean) As Integer
        Dim intImage As Integer = 0

        Dim myStatus As GdPicture11.GdPictureStatus

        Dim strMessage As String = ""

        myStatus = oGdPicturePDF.SelectPage(intPage)

        If (myStatus = GdPicture11.GdPictureStatus.OK) Then
            oGdPicturePDF.NormalizePage()

            ' The status must be read through GetStat because rendering returns a handle rather
            ' than a status.
            intImage = oGdPicturePDF.RenderPageToGdPictureImage(intDPI, True, System.Drawing.Imaging.PixelFormat.Format32bppPArgb, GdPicture11.PdfRasterizerEngine.PdfRasterizerEngineGdPicture)
            '//Check if a problem occured
            myStatus = oGdPicturePDF.GetStat()
            If (myStatus <> GdPicture11.GdPictureStatus.OK) Then
                intImage = oGdPicturePDF.RenderPageToGdPictureImage(100, True, System.Drawing.Imaging.PixelFormat.Format32bppPArgb, GdPicture11.PdfRasterizerEngine.PdfRasterizerEngineGdPicture)
                '//Check if a problem occured
                myStatus = oGdPicturePDF.GetStat()
                If (myStatus <> GdPicture11.GdPictureStatus.OK) Then
                    intImage = 0
                    strMessage = "Could not render page " + intPage.ToString() + ". Error: " + myStatus.ToString()
                End If
            End If
        Else
            strMessage = "Could not select page " + intPage.ToString() + ". Error: " + myStatus.ToString()
        End If

        If intImage <> 0 Then
            If boolGrayscale = True Then
                oGdPictureImaging.ConvertBitonalToGrayScale(intImage, intSoften)
            End If
            If bchgcolor = True Then

                Try

                    ' Color.Name gives the hex string such as "ff000000" only for colours built
                    ' from ARGB values, not for named colours such as Color.Black, so this
                    ' inversion test matches only colours built that way.
                    If bcolor.Name = "ff000000" And tcolor.Name = "ffffffff" And pUseMusicColour = True Then 'inverted image
                        oGdPictureImaging.FxNegative(intImage)
                    Else
                        If intThreshold > 0 Then
                            oGdPictureImaging.ConvertTo32BppPARGB(intImage)
                            ' Same precedence as in setTransparency: white turns transparent
                            ' unless the background is distinctly non-black and the text is near
                            ' black.
                            If Not coloursDifferent(bcolor, Color.Black) Or coloursDifferent(tcolor, Color.Black) And (tcolor <> Color.Black) Then
                                oGdPictureImaging.SwapColor(intImage, Color.White, Color.Transparent, intThreshold)
                            Else

                                oGdPictureImaging.SwapColor(intImage, Color.White, bcolor, intThreshold)
                            End If
                        End If
                        ' Non-black text colours then replace black ink with a tolerance of 50, so
                        ' notation is drawn in the chosen text colour.
                        If bchgcolor = True And tcolor.Name <> "ff000000" And tcolor <> Color.Black Then
                            'music plus notes                               
                            oGdPictureImaging.SwapColor(intImage, Color.Black, tcolor, 50)
                        End If
                    End If
                Catch ex As Exception

                End Try


            End If
        End If
        Return intImage
    End Function
    ''' <summary>
    ''' Renders a PDF page into p_CurrentImage after freeing the old one, with the same 100 DPI
    ''' fallback, but does not push it to the viewer; a failed page selection leaves the handle at
    ''' 0.
    ''' </summary>
    Public Sub RenderDisplayfromPDF(ByVal intDPI As Integer, ByVal boolGrayscale As Boolean, ByVal intSoften As Integer, ByVal intPage As Integer)
        If p_CurrentImage <> 0 Then

            oGdPictureImaging.ReleaseGdPictureImage(p_CurrentImage)
            p_CurrentImage = 0
        End If
        Dim myStatus As GdPicture11.GdPictureStatus

        Dim strMessage As String = ""

        myStatus = oGdPicturePDF.SelectPage(intPage)

        If (myStatus = GdPicture11.GdPictureStatus.OK) Then
            p_CurrentImage = oGdPicturePDF.RenderPageToGdPictureImage(intDPI, True, System.Drawing.Imaging.PixelFormat.Format32bppPArgb, GdPicture11.PdfRasterizerEngine.PdfRasterizerEngineGdPicture)
            '//Check if a problem occured
            myStatus = oGdPicturePDF.GetStat()
            If (myStatus <> GdPicture11.GdPictureStatus.OK) Then
                p_CurrentImage = oGdPicturePDF.RenderPageToGdPictureImage(100, True, System.Drawing.Imaging.PixelFormat.Format32bppPArgb, GdPicture11.PdfRasterizerEngine.PdfRasterizerEngineGdPicture)
                myStatus = oGdPicturePDF.GetStat()
                If (myStatus <> GdPicture11.GdPictureStatus.OK) Then
                    p_CurrentImage = 0
                    strMessage = "Could not render page " + intPage.ToString() + ". Error: " + myStatus.ToString()
                End If
            End If
        End If

        If boolGrayscale = True And p_CurrentImage <> 0 Then
            oGdPictureImaging.ConvertBitonalToGrayScale(p_CurrentImage, intSoften)
        End If


    End Sub


    ''' <summary>
    ''' Renders the page the viewer is currently showing into p_CurrentImage and returns the handle,
    ''' 0 on failure; the previous image is released first.
    ''' </summary>
    Public Function ImagefromPDF(ByVal intDPI As Integer, ByVal boolGrayscale As Boolean, ByVal intSoften As Integer) As Integer

        releaseImage()
        Dim myStatus As GdPicture11.GdPictureStatus

        myStatus = oGdPicturePDF.SelectPage(ppb.CurrentPage)

        If (myStatus = GdPicture11.GdPictureStatus.OK) Then
            p_CurrentImage = oGdPicturePDF.RenderPageToGdPictureImage(intDPI, True, System.Drawing.Imaging.PixelFormat.Format32bppPArgb, GdPicture11.PdfRasterizerEngine.PdfRasterizerEngineGdPicture)
            '//Check if a problem occured
            myStatus = oGdPicturePDF.GetStat()
            If (myStatus <> GdPicture11.GdPictureStatus.OK) Then
                p_CurrentImage = oGdPicturePDF.RenderPageToGdPictureImage(100, True, System.Drawing.Imaging.PixelFormat.Format32bppPArgb, GdPicture11.PdfRasterizerEngine.PdfRasterizerEngineGdPicture)
                '//Check if a problem occured
                myStatus = oGdPicturePDF.GetStat()
                If (myStatus <> GdPicture11.GdPictureStatus.OK) Then
                    p_CurrentImage = 0
                End If
            End If
        End If

        If boolGrayscale = True And p_CurrentImage <> 0 Then
            oGdPictureImaging.ConvertBitonalToGrayScale(p_CurrentImage, intSoften)
        End If

        Return p_CurrentImage

    End Function
    ''' <summary>
    ''' Same as ImagefromPDF but for an explicit page number instead of the viewer's current page.
    ''' </summary>
    Public Function ImagefromPDFPage(ByVal intDPI As Integer, ByVal boolGrayscale As Boolean, ByVal intSoften As Integer, ByVal intPage As Integer) As Integer

        releaseImage()
        Dim myStatus As GdPicture11.GdPictureStatus

        myStatus = oGdPicturePDF.SelectPage(intPage)

        If (myStatus = GdPicture11.GdPictureStatus.OK) Then
            p_CurrentImage = oGdPicturePDF.RenderPageToGdPictureImage(intDPI, True, System.Drawing.Imaging.PixelFormat.Format32bppPArgb, GdPicture11.PdfRasterizerEngine.PdfRasterizerEngineGdPicture)
            '//Check if a problem occured
            myStatus = oGdPicturePDF.GetStat()
            If (myStatus <> GdPicture11.GdPictureStatus.OK) Then
                p_CurrentImage = oGdPicturePDF.RenderPageToGdPictureImage(100, True, System.Drawing.Imaging.PixelFormat.Format32bppPArgb, GdPicture11.PdfRasterizerEngine.PdfRasterizerEngineGdPicture)
                '//Check if a problem occured
                myStatus = oGdPicturePDF.GetStat()
                If (myStatus <> GdPicture11.GdPictureStatus.OK) Then
                    p_CurrentImage = 0
                End If
            End If
        End If

        If boolGrayscale = True And p_CurrentImage <> 0 Then
            oGdPictureImaging.ConvertBitonalToGrayScale(p_CurrentImage, intSoften)
        End If

        Return p_CurrentImage

    End Function

    ''' <summary>
    ''' Crops the current image to a rectangle given in the viewer's page units, scaling each value
    ''' by the image-to-page size ratio; for an image 2000 wide on a page 1000 wide, left 50 and
    ''' width 300 become 100 and 600.
    ''' </summary>
    Public Sub cropImage(ByVal rl As Integer, ByVal rt As Integer, ByVal rw As Integer, ByVal rh As Integer)
        If p_CurrentImage = 0 Then
            Exit Sub
        End If
        Dim displayWidth = oGdPictureImaging.GetWidth(p_CurrentImage)
        Dim displayHeight = oGdPictureImaging.GetHeight(p_CurrentImage)
        Dim pageWidth = ppb.PageWidth
        Dim pageheight = ppb.PageHeight
        Dim widthScale = displayWidth / pageWidth
        Dim heightScale = displayHeight / pageheight
        oGdPictureImaging.Crop(p_CurrentImage, CInt(rl * widthScale), CInt(rt * heightScale), CInt(rw * widthScale), CInt(rh * heightScale))
    End Sub

    ''' <summary>
    ''' Frees the current image and resets the handle to 0; with no image it does nothing, so it can
    ''' be called before any load.
    ''' </summary>
    Public Sub releaseImage()
        Try

            If p_CurrentImage <> 0 Then
                oGdPictureImaging.ReleaseGdPictureImage(p_CurrentImage)
                p_CurrentImage = 0
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Imports a picture file into strPicFolder and returns the file name used (not the full path).
    ''' The image is loaded, capped at 2560 pixels on its longer side, saved as PNG or JPEG, then
    ''' released, so no current image remains afterwards.
    ''' </summary>
    Public Function getImagename(ByVal strfilepath As String, ByVal strPicFolder As String, ByVal strfilename As String, ByVal strext As String) As String
        getImagename = ""
        releaseImage()
        p_CurrentImage = oGdPictureImaging.CreateGdPictureImageFromFile(strfilepath)

        Try

            If p_CurrentImage <> 0 Then
                Dim intHeight, intWidth As Integer
                intHeight = oGdPictureImaging.GetHeight(p_CurrentImage)
                intWidth = oGdPictureImaging.GetWidth(p_CurrentImage)
                ' Only the longer side is tested, and a square image is never resized; a 4000x3000
                ' image becomes 2560 wide with height scaled by the ratio.
                If intHeight > intWidth Then
                    If intHeight > 2560 Then
                        oGdPictureImaging.ResizeHeightRatio(p_CurrentImage, 2560, Drawing2D.InterpolationMode.HighQualityBicubic)
                    End If
                End If
                If intWidth > intHeight Then
                    If intWidth > 2560 Then
                        oGdPictureImaging.ResizeWidthRatio(p_CurrentImage, 2560, Drawing2D.InterpolationMode.HighQualityBicubic)
                    End If
                End If
                Dim playWithname As Boolean = True
                Dim intI As Integer = 0
                Select Case strext.ToLower
                    Case ".png"
                        ' PNG input keeps its name and overwrites any file of that name already in
                        ' the folder.
                        getImagename = strfilename
                        oGdPictureImaging.SaveAsPNG(p_CurrentImage, strPicFolder & "\" & getImagename)
                    Case ".jpg"
                        ' When the JPEG name is taken, the first free numbered variant is used:
                        ' with photo.jpg present, photo_1.jpg is tried, then photo_2.jpg, and so
                        ' on. The name slicing assumes strfilename ends with strext.
                        If My.Computer.FileSystem.FileExists(strPicFolder & "\" & strfilename) Then  ' camera item
                            getImagename = Mid(strfilename, 1, strfilename.Length - strext.Length)
                            playWithname = True
                            intI = 0
                            While playWithname = True
                                intI = intI + 1
                                If Not My.Computer.FileSystem.FileExists(strPicFolder & "\" & getImagename & "_" & intI.ToString & strext) Then  ' already being used in app
                                    getImagename = getImagename & "_" & intI.ToString & strext

                                    playWithname = False
                                End If
                            End While

                        Else
                            getImagename = strfilename
                        End If
                        oGdPictureImaging.SaveAsJPEG(p_CurrentImage, strPicFolder & "\" & getImagename)

                    ' Any other extension is saved as PNG under the same base name, e.g. scan.bmp
                    ' becomes scan.png, or scan_1.png if scan.png exists.
                    Case Else 'convert to png
                        getImagename = Mid(strfilename, 1, strfilename.Length - strext.Length) & ".png"
                        If My.Computer.FileSystem.FileExists(strPicFolder & "\" & getImagename) Then  ' camera item
                            getImagename = Mid(strfilename, 1, strfilename.Length - strext.Length)
                            playWithname = True
                            intI = 0
                            While playWithname = True
                                intI = intI + 1
                                If Not My.Computer.FileSystem.FileExists(strPicFolder & "\" & getImagename & "_" & intI.ToString & ".png") Then  ' already being used in app
                                    getImagename = getImagename & "_" & intI.ToString & ".png"

                                    playWithname = False
                                End If
                            End While

                        End If
                        oGdPictureImaging.SaveAsPNG(p_CurrentImage, strPicFolder & "\" & getImagename)

                End Select

                oGdPictureImaging.ReleaseGdPictureImage(p_CurrentImage)
                p_CurrentImage = 0
            End If
        Catch ex As Exception
            releaseImage()
        End Try
    End Function
    ''' <summary>
    ''' Saves the current image as PNG at imgPath, first capping its longer side at 2560; the resize
    ''' is applied to the current image itself, so later displays show the reduced image.
    ''' </summary>
    Public Sub savePNG(ByVal imgPath As String)

        Try

            If p_CurrentImage <> 0 Then
                Dim intHeight, intWidth As Integer
                intHeight = oGdPictureImaging.GetHeight(p_CurrentImage)
                intWidth = oGdPictureImaging.GetWidth(p_CurrentImage)
                If intHeight > intWidth Then
                    If intHeight > 2560 Then
                        oGdPictureImaging.ResizeHeightRatio(p_CurrentImage, 2560, Drawing2D.InterpolationMode.HighQualityBicubic)
                    End If
                End If
                If intWidth > intHeight Then
                    If intWidth > 2560 Then
                        oGdPictureImaging.ResizeWidthRatio(p_CurrentImage, 2560, Drawing2D.InterpolationMode.HighQualityBicubic)
                    End If
                End If
                oGdPictureImaging.SaveAsPNG(p_CurrentImage, imgPath)

            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Loads and shows a file without any colour processing or layout change; a failed load leaves
    ''' the handle at 0 and the viewer showing its previous content.
    ''' </summary>
    Public Sub displaySingleImage(ByVal imgPath As String)
        pImagePath = imgPath
        ppb.BorderStyle = BorderStyle.None
        releaseImage()
        p_CurrentImage = oGdPictureImaging.CreateGdPictureImageFromFile(imgPath)
        If p_CurrentImage <> 0 Then
            ppb.DisplayFromGdPictureImage(p_CurrentImage)
        End If
        pdispType = FType.musicdisplay
    End Sub
    ''' <summary>
    ''' Loads a file, runs the colour pipeline, shows it, caches its size and resolution, and fits
    ''' it to the viewer. Inversion replaces the threshold and recolour passes; otherwise white is
    ''' handled only when intThreshold is above 0, and black ink is recoloured only with music
    ''' colour on and a non-black text colour.
    ''' </summary>
    Public Sub DisplaySinglePicImageDocked(ByVal imgPath As String, ByVal intThreshold As Integer, ByVal tcolor As Color, ByVal bColor As Color)
        pImagePath = imgPath
        ppb.BorderStyle = BorderStyle.None
        releaseImage()
        p_CurrentImage = oGdPictureImaging.CreateGdPictureImageFromFile(imgPath)
        If p_CurrentImage <> 0 Then

            Try


                If bColor.Name = "ff000000" And tcolor.Name = "ffffffff" And pUseMusicColour = True Then 'inverted image
                    oGdPictureImaging.FxNegative(p_CurrentImage)
                Else


                    If intThreshold > 0 Then
                        setTransparency(intThreshold, bColor, tcolor)
                    End If

                    If pUseMusicColour = True And tcolor.Name <> "ff000000" Then
                        setBlackColour(Color.Black, tcolor)
                    End If
                End If
            Catch ex As Exception

            End Try


            ppb.DisplayFromGdPictureImage(p_CurrentImage)
            ' Sizes are read after the colour passes, so they describe the image as displayed.
            pimgHeight = oGdPictureImaging.GetHeight(p_CurrentImage)
            pimgWidth = oGdPictureImaging.GetWidth(p_CurrentImage)
            pimgWidthInches = oGdPictureImaging.GetWidthInches(p_CurrentImage)
            pimgHeightInches = oGdPictureImaging.GetHeightInches(p_CurrentImage)
            phRes = oGdPictureImaging.GetHorizontalResolution(p_CurrentImage)
            pvRes = oGdPictureImaging.GetVerticalResolution(p_CurrentImage)
        End If
        ' Zoom-to-fit runs even when loading failed, applying to whatever the viewer still shows.
        ppb.SetZoomFitViewer()
        pdispType = FType.musicdisplay

    End Sub
    ''' <summary>
    ''' Variant of displayPicImage that first displays the file directly in the viewer before
    ''' loading its own copy for processing.
    ''' </summary>
    Public Sub displayPicImageFromFile(ByVal imgPath As String, ByVal intThreshold As Integer, ByVal tcolor As Color, ByVal bColor As Color, ByVal viewfit As Boolean)
        pImagePath = imgPath
        ppb.BorderStyle = BorderStyle.None
        releaseImage()
        ' The viewer's return value here is overwritten on the next line by a separately loaded
        ' handle, and that handle is what gets processed and redisplayed.
        p_CurrentImage = ppb.DisplayFromFile(imgPath)
        p_CurrentImage = oGdPictureImaging.CreateGdPictureImageFromFile(imgPath)

        ' Layout is computed from the freshly loaded image before any colour pass, using its raw
        ' dimensions.
        setWidthbyImage(viewfit)
        If p_CurrentImage <> 0 Then
            Try

                If bColor.Name = "ff000000" And tcolor.Name = "ffffffff" And pUseMusicColour = True Then 'inverted image
                    oGdPictureImaging.FxNegative(p_CurrentImage)
                Else
                    If intThreshold > 0 Then
                        setTransparency(intThreshold, bColor, tcolor)
                    End If

                    If pUseMusicColour = True And tcolor.Name <> "ff000000" Then
                        setBlackColour(Color.Black, tcolor)
                    End If
                End If
            Catch ex As Exception

            End Try
            ppb.DisplayFromGdPictureImage(p_CurrentImage)
            pimgHeight = oGdPictureImaging.GetHeight(p_CurrentImage)
            pimgWidth = oGdPictureImaging.GetWidth(p_CurrentImage)
            pimgWidthInches = oGdPictureImaging.GetWidthInches(p_CurrentImage)
            pimgHeightInches = oGdPictureImaging.GetHeightInches(p_CurrentImage)
            phRes = oGdPictureImaging.GetHorizontalResolution(p_CurrentImage)
            pvRes = oGdPictureImaging.GetVerticalResolution(p_CurrentImage)
        End If
        pdispType = FType.musicdisplay

    End Sub

    ''' <summary>
    ''' Loads a file, sizes the viewer for it, applies the same colour pipeline as
    ''' DisplaySinglePicImageDocked and shows the result, caching size and resolution; unlike that
    ''' method it leaves zoom to setWidthbyImage.
    ''' </summary>
    Public Sub displayPicImage(ByVal imgPath As String, ByVal intThreshold As Integer, ByVal tcolor As Color, ByVal bColor As Color, ByVal viewfit As Boolean)
        pImagePath = imgPath
        ppb.BorderStyle = BorderStyle.None
        releaseImage()
        p_CurrentImage = oGdPictureImaging.CreateGdPictureImageFromFile(imgPath)
        setWidthbyImage(viewfit)
        If p_CurrentImage <> 0 Then
            Try

                If bColor.Name = "ff000000" And tcolor.Name = "ffffffff" And pUseMusicColour = True Then 'inverted image
                    oGdPictureImaging.FxNegative(p_CurrentImage)
                Else
                    If intThreshold > 0 Then
                        setTransparency(intThreshold, bColor, tcolor)
                    End If

                    If pUseMusicColour = True And tcolor.Name <> "ff000000" Then
                        setBlackColour(Color.Black, tcolor)
                    End If
                End If
            Catch ex As Exception

            End Try
            ppb.DisplayFromGdPictureImage(p_CurrentImage)
            pimgHeight = oGdPictureImaging.GetHeight(p_CurrentImage)
            pimgWidth = oGdPictureImaging.GetWidth(p_CurrentImage)

            pimgWidthInches = oGdPictureImaging.GetWidthInches(p_CurrentImage)
            pimgHeightInches = oGdPictureImaging.GetHeightInches(p_CurrentImage)
            phRes = oGdPictureImaging.GetHorizontalResolution(p_CurrentImage)
            pvRes = oGdPictureImaging.GetVerticalResolution(p_CurrentImage)
        End If
        pdispType = FType.musicdisplay

    End Sub
    ''' <summary>
    ''' Same behaviour as displaySingleImage: plain load and display with no processing.
    ''' </summary>
    Public Sub displayMaxImage(ByVal imgPath As String)
        pImagePath = imgPath
        ppb.BorderStyle = BorderStyle.None
        releaseImage()
        p_CurrentImage = oGdPictureImaging.CreateGdPictureImageFromFile(imgPath)
        If p_CurrentImage <> 0 Then
            ppb.DisplayFromGdPictureImage(p_CurrentImage)
        End If
        pdispType = FType.musicdisplay
    End Sub
    ''' <summary>
    ''' Adopts a handle produced elsewhere, such as by returnImageFromPDF, without releasing the
    ''' previous one; ownership passes to this control, so releaseImage or clearImage will later
    ''' free it.
    ''' </summary>
    Public Sub displayfromExternalImage(ByVal intImage As Integer)
        p_CurrentImage = intImage
        ppb.DisplayFromGdPictureImage(p_CurrentImage)
        pdispType = FType.musicdisplay
    End Sub
    ''' <summary>
    ''' Adopts an external handle like displayfromExternalImage, then runs the colour pipeline on it
    ''' before display.
    ''' </summary>
    Public Sub displayfromExternalImageColours(ByVal intImage As Integer, ByVal intThreshold As Integer, ByVal tcolor As Color, ByVal bColor As Color)
        p_CurrentImage = intImage
        Try

            If bColor.Name = "ff000000" And tcolor.Name = "ffffffff" And pUseMusicColour = True Then 'inverted image
                oGdPictureImaging.FxNegative(p_CurrentImage)
            Else
                If intThreshold > 0 Then
                    setTransparency(intThreshold, bColor, tcolor)
                End If

                If pUseMusicColour = True And tcolor.Name <> "ff000000" Then
                    setBlackColour(Color.Black, tcolor)
                End If
            End If
        Catch ex As Exception

        End Try
        ppb.DisplayFromGdPictureImage(p_CurrentImage)
        pdispType = FType.musicdisplay
    End Sub

    ''' <summary>
    ''' Rotates clockwise only for 90, 180 or 270; any other angle just redisplays the image
    ''' unchanged.
    ''' </summary>
    Public Sub imgRotate(ByVal intAngle As Integer)
        If p_CurrentImage <> 0 Then

            Select Case intAngle
                Case 90
                    oGdPictureImaging.Rotate(p_CurrentImage, System.Drawing.RotateFlipType.Rotate90FlipNone)
                Case 180
                    oGdPictureImaging.Rotate(p_CurrentImage, System.Drawing.RotateFlipType.Rotate180FlipNone)
                Case 270
                    oGdPictureImaging.Rotate(p_CurrentImage, System.Drawing.RotateFlipType.Rotate270FlipNone)
            End Select
            ppb.DisplayFromGdPictureImage(p_CurrentImage)
        End If

    End Sub
    ''' <summary>
    ''' Applies optional clean-up filters to the current image in a fixed order, then redisplays it.
    ''' Brightness and contrast values of 0 are skipped, and any error stops the remaining filters
    ''' and the redisplay.
    ''' </summary>
    Public Sub ApplyImageFilters(ByVal bRemoveDots As Boolean, ByVal bRemoveholePunch As Boolean, ByVal bAutoDeskew As Boolean, ByVal bCropBlack As Boolean, intBrightness As Integer, intContrast As Integer)
        If p_CurrentImage <> 0 Then

            Try

                ' Dot removal and hole-punch removal run only on 1-bit bitonal images; other
                ' depths skip them silently.
                If bRemoveDots = True And oGdPictureImaging.GetBitDepth(p_CurrentImage) = 1 Then

                    oGdPictureImaging.FxBitonalRemoveIsolatedDots2x2(p_CurrentImage)
                End If
                If bRemoveholePunch = True And oGdPictureImaging.GetBitDepth(p_CurrentImage) = 1 Then

                    oGdPictureImaging.RemoveHolePunch(p_CurrentImage)
                End If
                If bAutoDeskew = True Then
                    oGdPictureImaging.AutoDeskew(p_CurrentImage)

                End If
                If bCropBlack = True Then
                    oGdPictureImaging.CropBlackBorders(p_CurrentImage)
                End If
                If intBrightness <> 0 Then
                    oGdPictureImaging.SetBrightness(p_CurrentImage, intBrightness)
                End If
                If intContrast <> 0 Then
                    oGdPictureImaging.SetContrast(p_CurrentImage, intContrast)
                End If




                ppb.DisplayFromGdPictureImage(p_CurrentImage)


            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Straightens the current image and redisplays it; failures leave the image as it was and are
    ''' swallowed.
    ''' </summary>
    Public Sub AutoDeskewImage()
        If p_CurrentImage <> 0 Then

            Try


                oGdPictureImaging.AutoDeskew(p_CurrentImage)
                ppb.DisplayFromGdPictureImage(p_CurrentImage)


            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Pushes the current image to the viewer again after in-place edits; with no image nothing
    ''' happens.
    ''' </summary>
    Public Sub RefreshImage()
        If p_CurrentImage <> 0 Then
            ppb.DisplayFromGdPictureImage(p_CurrentImage)
        End If
    End Sub
    ''' <summary>
    ''' Crops to the rectangle drawn in the viewer, whose coordinates come back in document pixels
    ''' and are used unscaled, then redisplays and clears the selection.
    ''' </summary>
    Public Sub imgCrop()
        Dim rw As Integer = 0, rh As Integer = 0, rl As Integer = 0, rt As Integer = 0
        If p_CurrentImage <> 0 Then


            ppb.GetRectCoordinatesOnDocument(rl, rt, rw, rh)

            oGdPictureImaging.Crop(p_CurrentImage, rl, rt, rw, rh)
            RefreshImage()
            ppb.ClearRect()

        End If
    End Sub

    ''' <summary>
    ''' Copies the viewer's selected rectangle into a new image, caps its longer side at 2560 and
    ''' saves it as PNG at imgpath, leaving the current image unchanged.
    ''' </summary>
    Public Function saveImageFromSelection(ByVal imgpath As String) As Integer
        Dim intImage As Integer
        Dim rw As Integer = 0, rh As Integer = 0, rl As Integer = 0, rt As Integer = 0
        ppb.GetRectCoordinatesOnDocument(rl, rt, rw, rh)
        Try
            intImage = oGdPictureImaging.CreateClonedGdPictureImageArea(p_CurrentImage, rl, rt, rw, rh)
        Catch ex As Exception
            intImage = 0
        End Try

        Try
            If intImage <> 0 Then
                Dim intHeight, intWidth As Integer
                intHeight = oGdPictureImaging.GetHeight(intImage)
                intWidth = oGdPictureImaging.GetWidth(intImage)
                ' Here a square or landscape selection goes through the width branch; both resize
                ' with the aspect ratio kept.
                If intHeight > intWidth Then
                    If intHeight > 2560 Then
                        oGdPictureImaging.ResizeHeightRatio(intImage, 2560, Drawing2D.InterpolationMode.HighQualityBicubic)
                    End If
                Else
                    If intWidth > 2560 Then
                        oGdPictureImaging.ResizeWidthRatio(intImage, 2560, Drawing2D.InterpolationMode.HighQualityBicubic)
                    End If
                End If
                oGdPictureImaging.SaveAsPNG(intImage, imgpath)
                oGdPictureImaging.ReleaseGdPictureImage(intImage)
            End If
        Catch ex As Exception

        End Try
        ' The returned handle has already been released after saving, so callers can use it only
        ' as a success flag, 0 meaning the clone failed.
        Return intImage
    End Function
End Class
