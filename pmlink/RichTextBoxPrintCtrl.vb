Namespace ExtendedRichTextBox
    ''' <summary>
    ''' The rich text box that chord sheets and notes are kept in and read from.
    ''' </summary>
    Public Class RichTextBoxPrintCtrl
        Inherits RichTextBox

        Private Shared ReadOnly mbMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing

        ''' <summary>
        ''' The text as RTF. Text set through it reads as on Windows: Mono's box reads the \par that
        ''' ends the last paragraph as one more line, so the text grew a line at each round trip.
        ''' </summary>
        Public Shadows Property Rtf As String
            Get
                Return MyBase.Rtf
            End Get
            Set(value As String)
                MyBase.Rtf = value
                dropExtraLine(Me, value)
            End Set
        End Property

        ''' <summary>
        ''' After strRtf was put into rtb: under Mono, removes the empty line read from the \par that
        ''' ends strRtf's last paragraph.
        ''' </summary>
        Public Shared Sub dropExtraLine(ByVal rtb As RichTextBox, ByVal strRtf As String)
            If mbMono AndAlso strRtf IsNot Nothing AndAlso rtb.Text.EndsWith(vbLf) AndAlso strRtf.TrimEnd(" "c, "}"c, ControlChars.Cr, ControlChars.Lf).EndsWith("\par") Then
                Dim bReadOnly As Boolean = rtb.ReadOnly
                rtb.ReadOnly = False
                rtb.Select(rtb.TextLength - 1, 1)
                rtb.SelectedText = ""
                rtb.Select(0, 0)
                rtb.ReadOnly = bReadOnly
            End If
        End Sub
    End Class
End Namespace
