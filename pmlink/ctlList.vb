''' <summary>
''' Wraps a list box and a cancel button into one control that reports user choices as events.
''' Clicking the button raises CancelSelect; clicking the list raises ItemSelected, and the host
''' reads the selection itself.
''' </summary>
Public Class ctlList
    Dim colFColor As Color
    Dim colBColor As Color
    Public Event CancelSelect As System.EventHandler
    Public Event ItemSelected As System.EventHandler

    Public Property ctlBackColor() As Color
        Get
            Return colBColor
        End Get
        Set(ByVal value As Color)
            colBColor = value
            ' Only the cancel button takes this colour; the list box keeps its own.
            btnCancel.BackColor = colBColor
        End Set
    End Property

    Public Property ctlForeColor() As Color
        Get
            Return colFColor
        End Get
        Set(ByVal value As Color)
            colFColor = value
            btnCancel.ForeColor = colFColor
        End Set
    End Property

    Protected Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RaiseEvent CancelSelect(Me, New System.EventArgs)

    End Sub

    Private Sub lbCtl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbCtl.Click
        ' A click on empty list space leaves SelectedIndex at -1, so no ItemSelected event is
        ' raised.
        If lbCtl.SelectedIndex >= 0 And lbCtl.Items.Count > 0 Then

            RaiseEvent ItemSelected(Me, New System.EventArgs)
           
        End If
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        lbCtl.AutoSize = True

    End Sub
End Class
