''' <summary>
''' Lets the user pick one song from the rows of a DataSet's first table, shown in the listbox
''' lbList through a DataView sorted by title. Text typed on either tab becomes a DataView row
''' filter: tab 0's single box matches any of four columns, while the other tab's four boxes are
''' ANDed together. Choosing a row shows its author and topics in lblDetails, and btnAddPL copies
''' the selection into gSelItem and closes the dialog with OK. The caller reads gSelItem after the
''' dialog returns.
''' </summary>
Public Class FindSong

    ' Property for holding the selected item
    Private pselItem As SelItem
    ''' <summary>
    ''' Shared by both filters and by setlistdetails; lbList is bound to this view, so a list index
    ''' is also a row index here.
    ''' </summary>
    Private dv As DataView
    Private conString As String
    ''' <summary>
    ''' True only while filterSongs rebinds lbList, so the selection events that rebinding raises
    ''' don't refresh lblDetails.
    ''' </summary>
    Private mbfirst As Boolean = False

    ''' <summary>
    ''' Holds nothing until btnAddPL is clicked.
    ''' </summary>
    Public Property gSelItem() As SelItem
        Get
            Return Me.pselItem
        End Get
        Set(ByVal value As SelItem)
            pselItem = value
        End Set
    End Property

#Region "filter searching"
    Private Sub btnAddPL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddPL.Click
        Me.pselItem = New SelItem
        With lbList

            ' The listbox is bound to dv, so SelectedIndex and SelectedValue refer to a row of the
            ' filtered view.
            Me.pselItem.itemIndex = .SelectedIndex
            Me.pselItem.itemText = .Text
            Me.pselItem.itemKey = CStr(.SelectedValue)
        End With
        ' Setting DialogResult on a form shown modally closes it.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Closes the dialog with Cancel and leaves gSelItem as it was.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub



    ''' <summary>
    ''' Builds one OR filter across title, lyrics, author and topics from tball; single quotes are
    ''' doubled so "O'Brien" becomes '%O''Brien%' inside the literal.
    ''' </summary>
    Private Sub filterall()
        Dim sbWhere As String = ""
        lblDetails.Text = ""
        If Trim(tball.Text) <> "" Then
            sbWhere = "defaulttitle like '%" & Replace(Trim(tball.Text), "'", "''") & _
                       "%' or  lyricsfile like '%" & Replace(Trim(tball.Text), "'", "''") & _
                        "%' or  Author like '%" & Replace(Trim(tball.Text), "'", "''") & _
                        "%' or  TopicList like '%" & Replace(Trim(tball.Text), "'", "''") & "%'"

        End If

        If sbWhere <> "" Then
            Try
                ' Selection is cleared before the filter changes.
                If lbList.SelectedIndex >= 0 Then lbList.ClearSelected()
                dv.RowFilter = sbWhere
                lbList.DataSource = dv
                lbList.DisplayMember = "DefaultTitle"
                lbList.ValueMember = "SongID"

            Catch ex As Exception
            End Try

        Else
            ' An empty search box shows an empty list rather than every song.
            lbList.DataSource = Nothing
        End If
    End Sub
    ''' <summary>
    ''' ANDs together only the boxes that aren't empty, e.g. title "grace" and author "Newton" give
    ''' " defaulttitle like '%grace%' and Author like '%Newton%'".
    ''' </summary>
    Private Sub filterSongs()
        '(defaulttitle,lyricsfile,Author,TopicList) 
        Dim sbWhere As String = ""
        If Trim(tbTitle.Text) <> "" Then
            sbWhere = " defaulttitle like '%" & Replace(Trim(tbTitle.Text), "'", "''") & "%'"
        End If
        If Trim(tbText.Text) <> "" Then
            If sbWhere = "" Then
                sbWhere = " lyricsfile like '%" & Replace(Trim(tbText.Text), "'", "''") & "%'"
            Else
                sbWhere = sbWhere & " and lyricsfile like '%" & Replace(Trim(tbText.Text), "'", "''") & "%'"
            End If
        End If
        If Trim(tbAuthor.Text) <> "" Then
            If sbWhere = "" Then
                sbWhere = " Author like '%" & Replace(Trim(tbAuthor.Text), "'", "''") & "%'"
            Else
                sbWhere = sbWhere & " and Author like '%" & Replace(Trim(tbAuthor.Text), "'", "''") & "%'"
            End If
        End If
        If Trim(tbCategory.Text) <> "" Then
            If sbWhere = "" Then
                sbWhere = " TopicList like '%" & Replace(Trim(tbCategory.Text), "'", "''") & "%'"
            Else
                sbWhere = sbWhere & " and TopicList like '%" & Replace(Trim(tbCategory.Text), "'", "''") & "%'"
            End If
        End If
        lblDetails.Text = ""
        mbfirst = True
        If sbWhere <> "" Then
            Try
                If lbList.SelectedIndex >= 0 Then lbList.ClearSelected()
                dv.RowFilter = sbWhere
                lbList.DataSource = dv
                lbList.DisplayMember = "DefaultTitle"
                lbList.ValueMember = "SongID"

            Catch ex As Exception
            End Try
        Else
            lbList.DataSource = Nothing
        End If
        mbfirst = False
    End Sub

    Private Sub tbTitle_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbTitle.GotFocus
        selText(tbTitle)
    End Sub

    Private Sub tbTitle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbTitle.TextChanged
        filterSongs()
    End Sub
    Private Sub tbText_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbText.GotFocus
        selText(tbText)
    End Sub
    ''' <summary>
    ''' Selects the whole text on focus so typing replaces the previous search term.
    ''' </summary>
    Private Sub selText(ByVal tb As TextBox)
        With tb

            .SelectionStart = 0
            .SelectionLength = .Text.Length
        End With
    End Sub

    Private Sub tbText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbText.TextChanged
        filterSongs()
    End Sub
    Private Sub tbAuthor_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbAuthor.GotFocus
        selText(tbAuthor)
    End Sub

    Private Sub tbAuthor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbAuthor.TextChanged
        filterSongs()
    End Sub
    Private Sub tbCategory_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCategory.GotFocus
        selText(tbCategory)
    End Sub

    Private Sub tbCategory_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCategory.TextChanged
        filterSongs()
    End Sub

    Private Sub FindSong_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

#End Region
    Private Sub lbList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbList.SelectedIndexChanged
        If mbfirst = True Then Exit Sub
        setlistdetails()
    End Sub
    Private Sub setlistdetails()

        lblDetails.Text = ""
        If lbList.SelectedIndex >= 0 Then
            Try
                Dim mdvr As DataRowView
                ' Works because lbList's items come from dv in the same order.
                mdvr = dv(lbList.SelectedIndex)

                Dim auth As String = mdvr("author").ToString
                Dim catg As String = mdvr("topiclist").ToString
                ' Author "Newton" and topics "Grace" give "Newton; Grace"; with no author only the
                ' topics show.
                If auth <> "" Then auth = auth & "; "
                lblDetails.Text = auth & catg

            Catch ex As Exception
            End Try
        End If

    End Sub

    Private Sub tball_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tball.TextChanged
        filterall()
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Switching tabs reapplies that tab's own filter, since both tabs share one list and one
        ' DataView.
        If TabControl1.SelectedIndex = 0 Then
            filterall()
        Else
            filterSongs()
        End If
    End Sub

    Public Sub New(ByVal ds As DataSet)

        Me.InitializeComponent()


        ' The DataSet must hold a table whose columns include defaulttitle, lyricsfile, Author,
        ' TopicList and SongID, or the sort and the filters fail.
        Me.dv = New DataView(ds.Tables(0))
        Me.dv.Sort = "defaulttitle"


    End Sub

End Class
