' Stand-in for Syncfusion's SfComboBox (Syncfusion.WinForms.ListView), which is not served: a
' plain Windows Forms ComboBox whose DropDownListView.RowCount is its number of rows.
Namespace Syncfusion.WinForms.ListView

    Public Class SfComboBox
        Inherits ComboBox

        Private ReadOnly pListView As SfListView

        Public Sub New()
            pListView = New SfListView(Me)
            DropDownStyle = ComboBoxStyle.DropDownList
        End Sub

        ''' <summary>The drop-down list of the box.</summary>
        Public ReadOnly Property DropDownListView As SfListView
            Get
                Return pListView
            End Get
        End Property
    End Class

    ''' <summary>The drop-down list of an SfComboBox: its rows are the box's items.</summary>
    Public Class SfListView
        Private ReadOnly pOwner As ComboBox

        Friend Sub New(owner As ComboBox)
            pOwner = owner
        End Sub

        Public ReadOnly Property RowCount As Integer
            Get
                Return pOwner.Items.Count
            End Get
        End Property
    End Class

End Namespace
