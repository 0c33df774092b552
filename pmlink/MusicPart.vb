''' <summary>
''' Stores the data for pages of music and groups them into parts. MusicPage is a plain record of
''' one page: an image path and an annotation path, each with its own page number, a jump mark with
''' a numeric type, a key string, a part id and the page's number within that part. PMPart is an
''' ObservableCollection of MusicPage, so adding, removing or replacing pages raises change
''' notifications for bound views. It also carries the part's id, name, start page, image key and an
''' annotation Collection. Nothing here keeps a page's PartId equal to the PartID of the PMPart that
''' holds it.
''' </summary>
Public Class MusicPage
    Private pImgPath As String
    Private pPageNoAnnot As Integer
    Private pPagenoImg As Integer
    Private pAnnotPath As String
    Private pJumpMark As String
    Private pJumpMarkType As Integer
    Private pmusicKey As String

    ''' <summary>
    ''' Part id as stored on the page itself; it is set independently of PMPart.PartID.
    ''' </summary>
    Private pPartID As Integer
    Private pPageNoPart As Integer

    Public Property PageNoPart() As Integer
        Get
            Return pPageNoPart
        End Get
        Set(value As Integer)
            pPageNoPart = value
        End Set
    End Property

    Public Property PartId() As Integer
        Get
            Return pPartID
        End Get
        Set(value As Integer)
            pPartID = value
        End Set
    End Property

    Public Property pageMusicKey() As String
        Get
            Return pmusicKey
        End Get
        Set(value As String)
            pmusicKey = value
        End Set
    End Property

    Public Property JumpMarkType() As Integer
        Get
            Return pJumpMarkType
        End Get
        Set(value As Integer)
            pJumpMarkType = value
        End Set
    End Property
    Public Property pageJumpMark() As String
        Get
            Return pJumpMark
        End Get
        Set(value As String)
            pJumpMark = value
        End Set
    End Property
    Public Property pageAnnotPath() As String
        Get
            Return pAnnotPath
        End Get
        Set(value As String)
            pAnnotPath = value
        End Set
    End Property
    Public Property thisImagePath As String
        Get
            Return pImgPath
        End Get
        Set(value As String)
            pImgPath = value
        End Set
    End Property

    Public Property PageNoAnnot As Integer
        Get
            Return pPageNoAnnot
        End Get
        Set(value As Integer)
            pPageNoAnnot = value
        End Set
    End Property

    Public Property PageNoImg As Integer
        Get
            Return pPagenoImg
        End Get
        Set(value As Integer)
            pPagenoImg = value
        End Set
    End Property


End Class
''' <summary>
''' song parts are usually images
''' </summary>
Public Class PMPart
    Inherits System.Collections.ObjectModel.ObservableCollection(Of MusicPage)

    Private pPartID As Integer
    Private pPMPartName As String
    Private pPageStart As Integer
    ''' <summary>
    ''' Each part starts with its own empty VB Collection, which is 1-based, so imageAnnots is not
    ''' Nothing unless a caller assigns Nothing.
    ''' </summary>
    Private pimgAnnots As New Collection
    Private pImageKey As String

    Public Property ImageKey() As String
        Get
            Return pImageKey
        End Get
        Set(value As String)
            pImageKey = value
        End Set
    End Property

    Public Property imageAnnots() As Collection
        Get
            Return pimgAnnots
        End Get
        Set(value As Collection)
            ' The caller's Collection object is kept by reference, so later changes made through
            ' either reference are seen by both.
            pimgAnnots = value
        End Set
    End Property
    
    Public Property PartID() As Integer
        Get
            Return pPartID
        End Get
        Set(value As Integer)
            pPartID = value
        End Set
    End Property
    Public Property PMPartName() As String
        Get
            Return pPMPartName
        End Get
        Set(value As String)
            pPMPartName = value
        End Set
    End Property
    Public Property pageStart() As Integer
        Get
            Return pPageStart
        End Get
        Set(value As Integer)
            pPageStart = value
        End Set
    End Property


End Class
