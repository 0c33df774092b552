''' <summary>
''' Builds a clickable gallery of images or text tiles inside the FlowLayoutPanel given to the
''' constructor. The constructor turns a type code into a symbol folder under the application base
''' directory, stored in linkfolder, and remembers the code. addNewImg and addNewText use that code
''' to pick each control's size and tooltip. Each then tags the control with its source string, adds
''' it to the panel and returns it so the caller can attach handlers.
''' </summary>
Public Class galleryHolder
    Inherits CollectionBase

    'Declare our panel control.
    Private ReadOnly HostPanel As FlowLayoutPanel
    ''' <summary>
    ''' Type code from the constructor; it selects the size and tooltip rules applied to each added
    ''' control.
    ''' </summary>
    Dim picType As Integer
    Public linkfolder As String

    Public Sub New(ByVal host As FlowLayoutPanel, ByVal intType As Integer, ByVal strCh As String)
        'When we create the class we supply the panel
        'control to contain the Pictureboxes objects.
        HostPanel = host
        ' Only type 0 appends the subfolder name strCh. Type 10 and any unlisted code leave
        ' linkfolder as Nothing.
        Select Case intType
            Case 0
                linkfolder = System.AppDomain.CurrentDomain.BaseDirectory + "\symbols\chords\" + strCh
            Case 1
                linkfolder = System.AppDomain.CurrentDomain.BaseDirectory + "\symbols\notes"
            Case 2
                linkfolder = System.AppDomain.CurrentDomain.BaseDirectory + "\symbols\quick"
            Case 3
                linkfolder = System.AppDomain.CurrentDomain.BaseDirectory + "\symbols\barmarks"
            Case 4
                linkfolder = System.AppDomain.CurrentDomain.BaseDirectory + "\symbols\accents"
            Case 5
                linkfolder = System.AppDomain.CurrentDomain.BaseDirectory + "\symbols\dynamics"
            Case 10
            Case 20, 21
                linkfolder = System.AppDomain.CurrentDomain.BaseDirectory + "\Marks\R1"
            Case 22, 23
                linkfolder = System.AppDomain.CurrentDomain.BaseDirectory + "\Marks\RA"
        End Select

        picType = intType

    End Sub


    Public Function addNewImg(ByVal strFile As String, ByVal tooltp As ToolTip) As PictureBox
        'Declare our new PictureBox
        Dim newpictureBox As New PictureBox
        ' The FileInfo is used only for its Name, from which the tooltips are cut.
        Dim fi As New System.IO.FileInfo(My.Computer.FileSystem.GetFileInfo(strFile).ToString)

        With newpictureBox
            .BackColor = Color.White
            .Cursor = Cursors.Hand
            Select Case picType
                Case 0

                    Dim ChName As String

                    .Height = 85
                    .Width = 80
                    ' Drops the first three and last four characters of the file name, then maps x
                    ' to a slash. For example, "abcC7x9.png" (11 chars) gives Mid(…,4,4) = "C7x9",
                    ' which becomes "C7/9".
                    ChName = Replace(Mid(fi.Name, 4, fi.Name.Length - 7), "x", "/")
                    ' Underscore becomes sharp, so "F_m" gives "F#m".
                    ChName = Replace(ChName, "_", "#")
                    tooltp.SetToolTip(newpictureBox, ChName)

                ' Fills the whole panel and gets no tooltip.
                Case 10
                    .Height = HostPanel.Height
                    .Width = HostPanel.Width
                Case 20, 21, 22, 23
                    .Height = 40
                    .Width = 40
                    tooltp.SetToolTip(newpictureBox, Mid(fi.Name, 1, fi.Name.Length - 4))
                Case Else
                    .Height = 40
                    .Width = 40
                    ' Drops the first two and last four characters of the name.
                    tooltp.SetToolTip(newpictureBox, Mid(fi.Name, 3, fi.Name.Length - 6))
            End Select

            .BorderStyle = BorderStyle.None
            .Image = Image.FromFile(strFile)
            ' CenterImage is used only when the box is strictly larger than the image on both
            ' sides. Otherwise Zoom shrinks the image, keeping its aspect ratio.
            If (.Height > .Image.Height) And (.Width > .Image.Width) Then
                .SizeMode = PictureBoxSizeMode.CenterImage
            Else
                .SizeMode = PictureBoxSizeMode.Zoom
            End If
            ' The full path lets click handlers know which file was chosen.
            .Tag = strFile
        End With
        'Add PictureBox to our FlowLayoutPanel control.
        HostPanel.Controls.Add(newpictureBox)
        Return newpictureBox
    End Function


    ''' <summary>
    ''' Both Select branches apply identical settings, so the label tile looks the same for every
    ''' type code.
    ''' </summary>
    Public Function addNewText(ByVal strFile As String, ByVal tooltp As ToolTip) As Label
        'Declare our new Label
        Dim newLabel As New Label

        With newLabel
            .BackColor = Color.White
            .Cursor = Cursors.Hand
            Select Case picType
                Case 20, 21, 22, 23
                    .Height = 40
                    .Width = 40
                    tooltp.SetToolTip(newLabel, strFile)
                Case Else
                    .Height = 40
                    .Width = 40
                    tooltp.SetToolTip(newLabel, strFile)
            End Select

            .BorderStyle = BorderStyle.FixedSingle
            .Text = strFile

            .Tag = strFile
        End With
        'Add Label to our FlowLayoutPanel control.
        HostPanel.Controls.Add(newLabel)
        Return newLabel
    End Function

End Class
