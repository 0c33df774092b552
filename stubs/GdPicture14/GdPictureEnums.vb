' Stand-in for the enums and the licence manager of the GdPicture imaging SDK (not served). Each
' enum carries the member names that CytaLio and pmlink call, in both spellings they use.
Namespace GdPicture14

    ''' <summary>
    ''' Result of an imaging, viewer or PDF call. OK is 0.
    ''' </summary>
    Public Enum GdPictureStatus
        OK = 0
        GenericError = 1
        InvalidParameter = 2
        OutOfMemory = 3
        FileNotFound = 10
        UnsupportedImageFormat = 11
        PdfNotLoaded = 20
        PdfPageNotSelected = 21
    End Enum

    ''' <summary>
    ''' How the viewer fits the shown page. The Fit names show the whole page in the viewer keeping
    ''' its aspect; ZoomMode100 shows it at actual size.
    ''' </summary>
    Public Enum ViewerZoomMode
        ZoomMode100 = 1
        ZoomModeFitToViewer = 2
        viewerZoomModeFit = 3
        viewerZoomModeFitEx = 4
    End Enum

    ''' <summary>
    ''' What the left mouse button does in the viewer: Normal draws a selection rectangle, Magnify
    ''' shows the magnifier lens under the mouse.
    ''' </summary>
    Public Enum ViewerMouseMode
        viewerMouseModeNormal = 0
        viewerMouseModeMagnify = 1
    End Enum

    ''' <summary>
    ''' The engine a PDF page is rendered with. The stand-in renders every page with PDFium.
    ''' </summary>
    Public Enum PdfRasterizerEngine
        PdfRasterizerEngineGdPicture = 0
    End Enum

    ''' <summary>
    ''' The stand-in has no licensing: RegisterKEY keeps the key it is given and checks nothing.
    ''' </summary>
    Public Class LicenseManager
        Private pKey As String = ""

        Public Sub RegisterKEY(ByVal licenseKey As String)
            pKey = licenseKey
        End Sub
    End Class

End Namespace
