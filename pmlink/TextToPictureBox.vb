' Renders a rich text box's text onto a GdViewer as a bitmap, one page at a time, with pages split
' by "<Page Break>" marker lines. The constructor stores its inputs, and calcfsize picks one font
' size that fits every page in the viewer's inner area. DrawOnPicture then draws one page line by
' line in the chord or text colour and shows it. Both methods move the rich text box selection as
' a side effect.
Option Compare Text
Imports GdPicture11
Public Class TextToPictureBox
    
    Public Text As String = ""
    Public PictureBox As GdViewer = Nothing
    Public MaxSize As Single
    Public Font As String
    Public bgColor As Color
    Public foreColor As Color
    Public PixelFormat As Imaging.PixelFormat = Imaging.PixelFormat.Format24bppRgb
    ''' <summary>
    ''' Used only for measuring; the DrawString call below draws each line from the left at X
    ''' without it.
    ''' </summary>
    Public StringFormat As New StringFormat()
    Public LayoutSizeF As SizeF
    ''' <summary>
    ''' Slack added to the fit test in calcfsize: with a viewer 800 pixels wide, pbwidth is 780, and
    ''' a measured width up to 780 - 2 + 4 = 782 is accepted.
    ''' </summary>
    Public BorderSize As Single = 4
    Public X As Integer = 10
    Public Y As Integer = 10
    Public CentreScreen As Boolean
    Private rtfbox As ExtendedRichTextBox.RichTextBoxPrintCtrl
    Private ffam As FontFamily
    Private pbwidth As Integer
    Private pbheight As Integer
    ''' <summary>
    ''' Read as ascending Integers: the last item is taken as the highest chord line number.
    ''' </summary>
    Private chlines As Collection ' lines in music paper containing chords
    Private fstyle As FontStyle = FontStyle.Regular

    Public Property rtfctl() As ExtendedRichTextBox.RichTextBoxPrintCtrl
        Get
            Return rtfbox
        End Get
        Set(value As ExtendedRichTextBox.RichTextBoxPrintCtrl)
            rtfbox = value
        End Set
    End Property

    Private Sub New()
        StringFormat.Alignment = Drawing.StringAlignment.Center
        StringFormat.LineAlignment = Drawing.StringAlignment.Far
    End Sub
    ''' <summary>
    ''' MaxSize is fixed here from the text already in rtb, so text loaded into it later is not
    ''' resized.
    ''' </summary>
    Public Sub New(ByVal pb As GdViewer, ByVal backColour As Color, ByVal maxFsize As Single, ByVal rtb As ExtendedRichTextBox.RichTextBoxPrintCtrl, ByVal fontFam As FontFamily, ByVal chordLines As Collection, ByVal fontStyle As FontStyle)
        Me.New()
        PictureBox = pb
        bgColor = backColour
        MaxSize = maxFsize
        rtfbox = rtb
        ffam = fontFam
        chlines = chordLines
        fstyle = fontStyle
        pbwidth = pb.Width - 2 * X
        pbheight = pb.Height - 2 * Y
        calcfsize()
    End Sub
    ''' <summary>
    ''' Walks the pages, shrinking MaxSize by one until each page's measured block fits the width,
    ''' then the height. MaxSize is not reset between pages, so the result fits all of them:
    ''' starting from 40, a page that fits at 32 followed by one that fits at 36 leaves 32.
    ''' </summary>
    Private Sub calcfsize()
        Dim MaxFontSize As Single = MaxSize
        Try
            Dim imagebit = New Bitmap(pbwidth, pbheight, PixelFormat)
            Dim g As Graphics = System.Drawing.Graphics.FromImage(imagebit)
            Dim fontD As Font
            Dim fSize As SizeF
            Dim endLine As Integer
            Dim startpos As Integer = 1
            Dim slineno As Integer = 0
            Dim endPos As Integer
            ' InStr is 1-based and returns 0 after the last marker; that pass measures the final
            ' page and ends the loop.
            Do Until startpos = 0
                'work out start of page
                startpos = InStr(startpos, rtfbox.Text, "<Page Break>", CompareMethod.Text)
                If startpos = 0 Then
                    endLine = rtfbox.Lines.Length - 1
                Else
                    endLine = rtfbox.GetLineFromCharIndex(startpos) - 1
                    startpos = startpos + ("<page break>".Length)
                End If
                With Me
                    'get start & end from rtfbox
                    rtfbox.SelectionStart = rtfbox.GetFirstCharIndexFromLine(slineno)
                    endPos = rtfbox.GetFirstCharIndexFromLine(endLine) + rtfbox.Lines(endLine).Length
                    rtfbox.SelectionLength = endPos - rtfbox.SelectionStart
                    .Text = rtfbox.SelectedText

                    fontD = New Font(ffam, .MaxSize, fstyle, GraphicsUnit.World)
                    fSize = g.MeasureString(.Text, fontD, .LayoutSizeF, .StringFormat)
                    Do Until fSize.Width <= pbwidth - 2 + .BorderSize
                        .MaxSize -= 1
                        fontD.Dispose()
                        fontD = New Font(ffam, .MaxSize, fstyle, GraphicsUnit.World)
                        fSize = g.MeasureString(.Text, fontD, .LayoutSizeF, .StringFormat)
                    Loop
                    Do Until fSize.Height <= pbheight - 2 + .BorderSize
                        .MaxSize -= 1
                        fontD.Dispose()
                        fontD = New Font(ffam, .MaxSize, fstyle, GraphicsUnit.World)
                        fSize = g.MeasureString(.Text, fontD, .LayoutSizeF, .StringFormat)
                    Loop
                    fontD.Dispose()
                    ' MaxSize only falls here, so MaxFontSize stays the smallest size found so
                    ' far; the Else branch applies when this page already fit without shrinking.
                    If .MaxSize < MaxFontSize Then
                        MaxFontSize = .MaxSize
                    Else
                        .MaxSize = MaxFontSize
                    End If
                End With
                ' The next page starts on the line after the marker.
                slineno = endLine + 2
            Loop
            g.Dispose
            imagebit.Dispose()
        Catch
        End Try
    End Sub
    Public Sub DrawOnPicture(PageNo As Integer, colorText As Color, colorChord As Color)
        ' pageno is actual page number!
        Dim endLine As Integer
        Dim startline As Integer = 0
        Dim startpos As Integer = 1
        ' Any exception is swallowed by the empty Catch; if it occurs before DisplayFromBitmap,
        ' the viewer keeps its previous image.
        Try
            For pageIndex As Integer = 1 To PageNo
                startpos = InStr(startpos, rtfbox.Text, "<Page Break>", CompareMethod.Text)
                If startpos = 0 Then
                    endLine = rtfbox.Lines.Length - 1
                    Exit For
                Else
                    If pageIndex = PageNo Then
                        endLine = rtfbox.GetLineFromCharIndex(startpos) - 1
                    Else
                        startline = rtfbox.GetLineFromCharIndex(startpos) + 1
                        startpos = rtfbox.GetFirstCharIndexFromLine(startline)
                    End If
                End If

            Next
            With Me
                'get start & end from rtfbox
                rtfbox.SelectionStart = rtfbox.GetFirstCharIndexFromLine(startline)
                ' end of last line
                Dim endPos As Integer = rtfbox.GetFirstCharIndexFromLine(endLine) + rtfbox.Lines(endLine).Length
                rtfbox.SelectionLength = endPos - rtfbox.SelectionStart
                .Text = rtfbox.SelectedText
                Dim imagebit = New Bitmap(.PictureBox.Width - 2, .PictureBox.Height - 2, .PixelFormat)
                .PictureBox.ZoomMode = ViewerZoomMode.ZoomMode100
                .PictureBox.IgnoreDocumentResolution = True
                Dim g As Graphics = Graphics.FromImage(imagebit)
                g.Clear(.bgColor)
                Dim fontD = New Font(ffam, .MaxSize, fstyle, GraphicsUnit.World)
                Dim mSize = g.MeasureString(.Text, fontD, .LayoutSizeF, .StringFormat)
                Me.Y = 10
                ' Spreads the page's measured height evenly over its lines: a 10-line page
                ' measuring 500 gives 50 per line, so lines start at Y = 10, 60, 110 and so on,
                ' each step rounded by CInt.
                Dim lhsize As Double = mSize.Height / (endLine + 1 - startline)
                Dim PageLine As Integer
                For PageLine = startline To endLine
                    Dim ischord As Boolean = False
                    ' A line is a chord line only if chlines lists it, and marker lines never are.
                    ' And binds tighter than AndAlso, so the last item is read only when chlines
                    ' is non-empty.
                    If rtfbox.Lines(PageLine) <> "<page break>" And chlines.Count > 0 AndAlso PageLine <= CType(chlines.Item(chlines.Count), Integer) Then
                        For tpline = 1 To chlines.Count
                            If PageLine = CType(chlines.Item(tpline), Integer) Then
                                ischord = True
                                .foreColor = colorChord
                                Exit For
                            End If
                        Next
                    End If
                    If ischord = False Then .foreColor = colorText
                    ' Selecting the line lets SelectionFont report its formatting. SelectionFont
                    ' is Nothing when the selection mixes fonts, and the line is then drawn in the
                    ' plain style.
                    rtfbox.SelectionStart = rtfbox.GetFirstCharIndexFromLine(PageLine)
                    rtfbox.SelectionLength = rtfbox.Lines(PageLine).Length
                    fontD.Dispose()
                    If rtfbox.SelectionFont IsNot Nothing Then
                        If rtfbox.SelectionFont.Italic Then
                            fontD = New Font(ffam, .MaxSize, fstyle + FontStyle.Italic, GraphicsUnit.World)
                        Else
                            fontD = New Font(ffam, .MaxSize, fstyle, GraphicsUnit.World)
                        End If
                    Else
                        fontD = New Font(ffam, .MaxSize, fstyle, GraphicsUnit.World)
                    End If
                    Dim textBrush As New SolidBrush(.foreColor)
                    g.DrawString(rtfbox.Lines(PageLine), _
                                fontD, _
                                textBrush, _
                                .X, _
                                .Y _
                            )
                    textBrush.Dispose()
                    Me.Y = CInt(Me.Y + lhsize)
                Next
                fontD.Dispose()
                .PictureBox.DisplayFromBitmap(imagebit)
                g.Dispose()
            End With
        Catch

        End Try
    End Sub
    
End Class
