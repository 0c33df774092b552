Imports GdPicture14
Imports pmlink

''' <summary>
''' A two-page RTF chord sheet drawn page by page onto a viewer, chord lines in the chord colour.
''' </summary>
Public Class TextToPictureBoxTests

    ''' <summary>
    ''' Renders the viewer as currently drawn into a bitmap the size of the control.
    ''' </summary>
    Private Shared Function Shot(v As GdViewer) As Bitmap
        Dim bmp As New Bitmap(v.Width, v.Height)
        v.DrawToBitmap(bmp, New Rectangle(0, 0, v.Width, v.Height))
        Return bmp
    End Function

    ''' <summary>
    ''' Counts only exact ARGB matches, so blended edge pixels are left out, and this is why the
    ''' tests use a lower bound of 20.
    ''' </summary>
    Private Shared Function CountColour(bmp As Bitmap, c As Color) As Integer
        Dim n = 0
        For x = 0 To bmp.Width - 1
            For y = 0 To bmp.Height - 1
                If bmp.GetPixel(x, y).ToArgb = c.ToArgb Then n += 1
            Next
        Next
        Return n
    End Function

    <Fact>
    Public Sub DrawOnPicture_TwoPages_ChordLinesInChordColour()
        Using rtb As New ExtendedRichTextBox.RichTextBoxPrintCtrl, v As New GdViewer With {.Size = New Size(300, 200)}
            rtb.Rtf = "{\rtf1\ansi{\fonttbl\f0 Arial;}\f0 G        C      G\par Amazing grace how sweet\par <Page Break>\par Em       D\par That saved a wretch\par like me\par}"
            Dim chords As New Collection From {0, 3}
            Dim ttp As New TextToPictureBox(v, Color.White, 30, rtb, FontFamily.GenericSansSerif, chords, FontStyle.Regular)
            ttp.DrawOnPicture(1, Color.Black, Color.Red)
            Dim page1 = Shot(v)
            Assert.True(CountColour(page1, Color.Red) > 20)
            Assert.True(CountColour(page1, Color.Black) > 20)
            ' Page 2 holds one chord line and two lyric lines, so a different black pixel count
            ' shows that another page was drawn.
            ttp.DrawOnPicture(2, Color.Black, Color.Red)
            Dim page2 = Shot(v)
            Assert.True(CountColour(page2, Color.Red) > 20)
            Assert.NotEqual(CountColour(page1, Color.Black), CountColour(page2, Color.Black))
        End Using
    End Sub
End Class
