' Stand-in for the PDF part of the GdPicture SDK (not served): it hands on to Docnet.Core (PDFium)
' to open a PDF, count and select its pages, read their text and render them to imaging handles.
' Page positions and sizes are in PDF points (1/72 inch) from the page's top left corner.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports Docnet.Core
Imports Docnet.Core.Models

Namespace GdPicture14

    Public Class GdPicturePDF
        Private pBytes As Byte() = Nothing
        Private pPageCount As Integer = 0
        Private pPage As Integer = 0
        Private pStat As GdPictureStatus = GdPictureStatus.OK

        Public Function GetStat() As GdPictureStatus
            Return pStat
        End Function

        Friend ReadOnly Property IsLoaded() As Boolean
            Get
                Return pBytes IsNot Nothing
            End Get
        End Property

        Public Function LoadFromFile(ByVal filePath As String, ByVal loadInMemory As Boolean) As GdPictureStatus
            CloseDocument()
            Try
                Dim bytes = File.ReadAllBytes(GdPictureImaging.LocalPath(filePath))
                Using reader = DocLib.Instance.GetDocReader(bytes, New PageDimensions(1.0))
                    pPageCount = reader.GetPageCount()
                End Using
                pBytes = bytes
                pPage = If(pPageCount > 0, 1, 0)
                pStat = GdPictureStatus.OK
            Catch ex As FileNotFoundException
                pStat = GdPictureStatus.FileNotFound
            Catch ex As DirectoryNotFoundException
                pStat = GdPictureStatus.FileNotFound
            Catch ex As Exception
                pStat = GdPictureStatus.GenericError
            End Try
            Return pStat
        End Function

        Public Function CloseDocument() As GdPictureStatus
            pBytes = Nothing
            pPageCount = 0
            pPage = 0
            pStat = GdPictureStatus.OK
            Return pStat
        End Function

        Public Function GetPageCount() As Integer
            Return pPageCount
        End Function

        ''' <summary>
        ''' Pages are numbered from 1.
        ''' </summary>
        Public Function SelectPage(ByVal pageNo As Integer) As GdPictureStatus
            If pBytes Is Nothing Then
                pStat = GdPictureStatus.PdfNotLoaded
            ElseIf pageNo < 1 OrElse pageNo > pPageCount Then
                pStat = GdPictureStatus.InvalidParameter
            Else
                pPage = pageNo
                pStat = GdPictureStatus.OK
            End If
            Return pStat
        End Function

        ''' <summary>
        ''' PDFium renders and reads every page with its rotation and boxes already applied, so the
        ''' page is normal as it stands: only the selection is checked.
        ''' </summary>
        Public Function NormalizePage() As GdPictureStatus
            pStat = If(CheckPage(), GdPictureStatus.OK, pStat)
            Return pStat
        End Function

        Public Function GetPageText() As String
            If Not CheckPage() Then Return ""
            Try
                Using reader = DocLib.Instance.GetDocReader(pBytes, New PageDimensions(1.0))
                    Using page = reader.GetPageReader(pPage - 1)
                        pStat = GdPictureStatus.OK
                        Return page.GetText()
                    End Using
                End Using
            Catch ex As Exception
                pStat = GdPictureStatus.GenericError
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' The text of the characters whose centres lie in the area (points from the top left).
        ''' </summary>
        Public Function GetPageTextArea(ByVal left As Single, ByVal top As Single, ByVal width As Single, ByVal height As Single) As String
            If Not CheckPage() Then Return ""
            Try
                Dim area As New RectangleF(left, top, width, height)
                Dim sb As New System.Text.StringBuilder
                Using reader = DocLib.Instance.GetDocReader(pBytes, New PageDimensions(1.0))
                    Using page = reader.GetPageReader(pPage - 1)
                        For Each ch In page.GetCharacters()
                            Dim cx = (ch.Box.Left + ch.Box.Right) / 2.0F
                            Dim cy = (ch.Box.Top + ch.Box.Bottom) / 2.0F
                            If area.Contains(cx, cy) Then sb.Append(ch.Char)
                        Next
                    End Using
                End Using
                pStat = GdPictureStatus.OK
                Return sb.ToString
            Catch ex As Exception
                pStat = GdPictureStatus.GenericError
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Renders the selected page at dpi on white into a new imaging handle (0 on failure, and
        ''' GetStat tells why). renderFormFields draws annotations and form fields too.
        ''' </summary>
        Public Function RenderPageToGdPictureImage(ByVal dpi As Single, ByVal renderFormFields As Boolean, ByVal format As PixelFormat, ByVal engine As PdfRasterizerEngine) As Integer
            If Not CheckPage() Then Return 0
            Try
                Dim bmp = RenderPage(pPage, dpi, renderFormFields, format)
                pStat = GdPictureStatus.OK
                Return GdPictureImaging.AddImage(bmp)
            Catch ex As ArgumentException
                pStat = GdPictureStatus.InvalidParameter
            Catch ex As Exception
                pStat = GdPictureStatus.GenericError
            End Try
            Return 0
        End Function

        ''' <summary>
        ''' The page (from 1) as a bitmap at dpi, drawn on white. Leaves the selection and the
        ''' status alone; the viewer shows pages with it.
        ''' </summary>
        Friend Function RenderPage(ByVal pageNo As Integer, ByVal dpi As Single, ByVal renderFormFields As Boolean, ByVal format As PixelFormat) As Bitmap
            If pBytes Is Nothing OrElse pageNo < 1 OrElse pageNo > pPageCount Then Throw New ArgumentException("no such page")
            If dpi <= 0 Then Throw New ArgumentException("dpi")
            Dim flags = If(renderFormFields, RenderFlags.RenderAnnotations, CType(0, RenderFlags))
            Using reader = DocLib.Instance.GetDocReader(pBytes, New PageDimensions(dpi / 72.0))
                Using page = reader.GetPageReader(pageNo - 1)
                    Dim w = page.GetPageWidth(), h = page.GetPageHeight()
                    Dim raw = page.GetImage(flags)
                    Using rendered As New Bitmap(w, h, PixelFormat.Format32bppArgb)
                        Dim data = rendered.LockBits(New Rectangle(0, 0, w, h), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
                        Try
                            For y = 0 To h - 1
                                Marshal.Copy(raw, y * w * 4, data.Scan0 + y * data.Stride, w * 4)
                            Next
                        Finally
                            rendered.UnlockBits(data)
                        End Try
                        If (format And PixelFormat.Indexed) <> 0 OrElse format = PixelFormat.Undefined OrElse format = PixelFormat.DontCare Then format = PixelFormat.Format32bppArgb
                        Dim result As New Bitmap(w, h, format)
                        result.SetResolution(dpi, dpi)
                        Using g = Graphics.FromImage(result)
                            g.Clear(Color.White)
                            g.DrawImage(rendered, New Rectangle(0, 0, w, h), 0, 0, w, h, GraphicsUnit.Pixel)
                        End Using
                        Return result
                    End Using
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Size of the page in points.
        ''' </summary>
        Friend Function PageSize(ByVal pageNo As Integer) As SizeF
            Using reader = DocLib.Instance.GetDocReader(pBytes, New PageDimensions(1.0))
                Using page = reader.GetPageReader(pageNo - 1)
                    Return New SizeF(page.GetPageWidth(), page.GetPageHeight())
                End Using
            End Using
        End Function

        Private Function CheckPage() As Boolean
            If pBytes Is Nothing Then
                pStat = GdPictureStatus.PdfNotLoaded
                Return False
            End If
            If pPage < 1 Then
                pStat = GdPictureStatus.PdfPageNotSelected
                Return False
            End If
            Return True
        End Function
    End Class

End Namespace
