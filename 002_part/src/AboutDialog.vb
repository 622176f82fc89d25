''' <summary>
''' バージョン情報ダイアログ
''' </summary>
Public NotInheritable Class AboutDialog
    Inherits Form

    Private pictureIcon As New PictureBox()
    Private labelMessage As New Label()
    ''' <summary>
    ''' WithEvents lets the Handles clause below attach linkTarget_LinkClicked, and the link's
    ''' visible text is also the target it opens.
    ''' </summary>
    Private WithEvents linkTarget As New LinkLabel()
    Private buttonOK As New Button()

    Public Sub New()
        MyBase.New()

        pictureIcon.Location = New Point(15, 15)
        pictureIcon.Size = New Size(32, 32)

        labelMessage.Location = New Point(60, 15)
        labelMessage.Size = New Size(300, 120)

        linkTarget.Location = New Point(60, 140)
        linkTarget.Size = New Size(300, 20)

        buttonOK.Text = "OK"
        ' With ShowDialog, clicking OK closes the dialog with DialogResult.OK, and the
        ' AcceptButton setting below makes Enter do the same.
        buttonOK.DialogResult = DialogResult.OK
        buttonOK.Location = New Point(285, 170)
        buttonOK.Size = New Size(75, 23)

        Controls.AddRange(New Control() {pictureIcon, labelMessage, linkTarget, buttonOK})
        AcceptButton = buttonOK
        ' A height of 208 leaves 15 pixels below the OK button, whose bottom edge is at 170 + 23 =
        ' 193.
        ClientSize = New Size(375, 208)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
    End Sub

    Public Sub SetTitle(ByVal title As String)
        Text = title
    End Sub

    Public Sub SetIcon(ByVal kind As DialogIconKind)
        ' Only Information sets an image; any other value leaves the picture box as it was.
        If kind = DialogIconKind.Information Then
            pictureIcon.Image = SystemIcons.Information.ToBitmap()
        End If
    End Sub

    Public Sub SetMessage(ByVal message As String)
        labelMessage.Text = message
    End Sub

    Public Sub SetLink(ByVal link As String)
        linkTarget.Text = link
    End Sub

    ''' <summary>
    ''' The text set by SetLink goes to Process.Start unchanged, so it must be something the shell
    ''' can open.
    ''' </summary>
    Private Sub linkTarget_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkTarget.LinkClicked
        Try
            ' As the Library menu item does, a failure to open the link is ignored.
            Process.Start(linkTarget.Text)
        Catch
        End Try
    End Sub

End Class
