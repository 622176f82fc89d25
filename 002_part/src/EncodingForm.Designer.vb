Imports System.ComponentModel

Partial Public NotInheritable Class EncodingForm
    Inherits Form

#Region "控件定义"
    '控件定义
    Private components As IContainer = Nothing

    Private menuMain As MenuStrip
    Private menuFile As ToolStripMenuItem

    Private WithEvents menuFileExit As ToolStripMenuItem
    Private menuHelp As ToolStripMenuItem

    Private WithEvents menuHelpReadme As ToolStripMenuItem
    Private WithEvents menuHelpWebsite As ToolStripMenuItem

    Private WithEvents menuHelpAbout As ToolStripMenuItem
    Private panelText2 As GroupBox
    Private textSource2 As RichTextBox

    Private WithEvents buttonClear2 As Button
    Private panelText1 As GroupBox
    Private textSource1 As RichTextBox

    Private WithEvents buttonClear1 As Button
    Private groupEncode As GroupBox
    Private comboInputEncode As ComboBox

    Private comboSourceEncode As ComboBox
    Private comboResultEncode As ComboBox

    Private WithEvents buttonEncode As Button
    Private labelInputEncode As Label

    Private labelSourceEncode As Label
    Private labelResultEncode As Label

    Private groupDecode As GroupBox
    Private comboInputEncodeDeco As ComboBox

    Private comboSourceEncodeDeco As ComboBox
    Private comboResultEncodeDeco As ComboBox

    Private WithEvents buttonDecode As Button
    Private labelInputEncodeDeco As Label

    Private labelSourceEncodeDeco As Label
    Private labelResultEncodeDeco As Label
#End Region

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "窗体相关函数"
    ' 设计窗体布局
    Private Sub InitializeComponent()
        Dim resources As ComponentResourceManager = New ComponentResourceManager(GetType(EncodingForm))

        '**********************************
        ' menuMain
        menuMain = New MenuStrip()

        ' menuFile
        menuFile = New ToolStripMenuItem()
        menuFileExit = New ToolStripMenuItem()
        ' menuHelp
        menuHelp = New ToolStripMenuItem()
        menuHelpReadme = New ToolStripMenuItem()
        menuHelpWebsite = New ToolStripMenuItem()
        menuHelpAbout = New ToolStripMenuItem()
        ' panelText2
        panelText2 = New GroupBox()
        textSource2 = New RichTextBox()
        buttonClear2 = New Button()
        ' panelText1
        panelText1 = New GroupBox()
        textSource1 = New RichTextBox()
        buttonClear1 = New Button()
        ' groupEncode
        groupEncode = New GroupBox()
        comboInputEncode = New ComboBox()

        comboSourceEncode = New ComboBox()
        comboResultEncode = New ComboBox()

        buttonEncode = New Button()
        labelInputEncode = New Label()

        labelSourceEncode = New Label()
        labelResultEncode = New Label()

        ' groupDecode
        groupDecode = New GroupBox()
        comboInputEncodeDeco = New ComboBox()

        comboSourceEncodeDeco = New ComboBox()
        comboResultEncodeDeco = New ComboBox()

        buttonDecode = New Button()
        labelInputEncodeDeco = New Label()

        labelSourceEncodeDeco = New Label()
        labelResultEncodeDeco = New Label()
        menuMain.SuspendLayout()
        panelText2.SuspendLayout()
        panelText1.SuspendLayout()
        groupEncode.SuspendLayout()
        groupDecode.SuspendLayout()
        SuspendLayout()


        '*********************************

        ' menuMain / menuFile / menuHelp
        menuMain.Items.AddRange(New ToolStripItem() {menuFile, menuHelp})

        menuMain.Location = New Point(0, 0)
        menuMain.Name = StringResources.GetString(1867711885)
        menuMain.Size = New Size(744, 26)

        menuMain.TabIndex = 0
        menuMain.Text = StringResources.GetString(1867711885)

        ' menuFile
        menuFile.DropDownItems.AddRange(New ToolStripItem() {menuFileExit})

        menuFile.Name = StringResources.GetString(1867711932)
        menuFile.Size = New Size(85, 22)

        menuFile.Text = StringResources.GetString(1867711917)

        menuFileExit.Name = StringResources.GetString(1867711962)
        menuFileExit.Size = New Size(118, 22)
        menuFileExit.Text = StringResources.GetString(1867711943)

        ' menuHelp
        menuHelp.DropDownItems.AddRange(New ToolStripItem() {menuHelpReadme, menuHelpWebsite, menuHelpAbout})

        menuHelp.Name = StringResources.GetString(1867711984)
        menuHelp.Size = New Size(75, 22)

        menuHelp.Text = StringResources.GetString(1867711969)

        menuHelpReadme.Name = StringResources.GetString(1867712012)
        menuHelpReadme.Size = New Size(178, 22)
        menuHelpReadme.Text = StringResources.GetString(1867712059)

        menuHelpWebsite.Name = StringResources.GetString(1867712042)
        menuHelpWebsite.Size = New Size(178, 22)

        menuHelpWebsite.Text = StringResources.GetString(1867712080)

        menuHelpAbout.Name = StringResources.GetString(1867712127)
        menuHelpAbout.Size = New Size(178, 22)

        menuHelpAbout.Text = StringResources.GetString(1867712107)

        '*********************************

        ' panelText2
        panelText2.Controls.Add(textSource2)
        panelText2.Controls.Add(buttonClear2)
        panelText2.FlatStyle = FlatStyle.System
        panelText2.Location = New Point(230, 289)

        panelText2.Name = StringResources.GetString(1867712142)
        panelText2.Size = New Size(500, 235)

        panelText2.TabIndex = 4
        panelText2.TabStop = False
        panelText2.Text = StringResources.GetString(1867712185)

        ' textSource2
        textSource2.AcceptsTab = True
        textSource2.DetectUrls = False
        textSource2.Location = New Point(15, 25)

        textSource2.Name = StringResources.GetString(1867712170)
        textSource2.Size = New Size(470, 165)

        textSource2.TabIndex = 0
        textSource2.Text = String.Empty

        ' buttonClear2
        buttonClear2.FlatStyle = FlatStyle.System
        buttonClear2.Location = New Point(405, 200)

        buttonClear2.Name = StringResources.GetString(1867712215)
        buttonClear2.Size = New Size(80, 21)

        buttonClear2.TabIndex = 1
        buttonClear2.Text = StringResources.GetString(1867712192)

        ' panelText1
        panelText1.Controls.Add(textSource1)
        panelText1.Controls.Add(buttonClear1)
        panelText1.FlatStyle = FlatStyle.System
        panelText1.Location = New Point(230, 35)

        panelText1.Name = StringResources.GetString(1867712247)
        panelText1.Size = New Size(500, 235)

        panelText1.TabIndex = 2
        panelText1.TabStop = False
        panelText1.Text = StringResources.GetString(1867712230)

        ' textSource1
        textSource1.AcceptsTab = True
        textSource1.DetectUrls = False
        textSource1.Location = New Point(15, 25)

        textSource1.Name = StringResources.GetString(1867712275)
        textSource1.Size = New Size(470, 165)

        textSource1.TabIndex = 0
        textSource1.Text = String.Empty

        ' buttonClear1
        buttonClear1.FlatStyle = FlatStyle.System
        buttonClear1.Location = New Point(405, 200)

        buttonClear1.Name = StringResources.GetString(1867712316)
        buttonClear1.Size = New Size(80, 21)

        buttonClear1.TabIndex = 1
        buttonClear1.Text = StringResources.GetString(1867712192)

        '*********************************

        ' groupEncode
        groupEncode.Controls.Add(comboInputEncode)
        groupEncode.Controls.Add(comboSourceEncode)
        groupEncode.Controls.Add(comboResultEncode)
        groupEncode.Controls.Add(buttonEncode)
        groupEncode.Controls.Add(labelInputEncode)
        groupEncode.Controls.Add(labelSourceEncode)
        groupEncode.Controls.Add(labelResultEncode)
        groupEncode.FlatStyle = FlatStyle.System
        groupEncode.Location = New Point(15, 35)

        groupEncode.Name = StringResources.GetString(1867712297)
        groupEncode.Size = New Size(200, 235)

        groupEncode.TabIndex = 1
        groupEncode.TabStop = False
        groupEncode.Text = StringResources.GetString(1867712347)

        ' comboInputEncode
        comboInputEncode.DropDownStyle = ComboBoxStyle.DropDownList
        comboInputEncode.Items.AddRange(New Object() {StringResources.GetString(1867712330), StringResources.GetString(1867712361), StringResources.GetString(1867712396)})
        comboInputEncode.Location = New Point(65, 25)

        comboInputEncode.Name = StringResources.GetString(1867712437)
        comboInputEncode.Size = New Size(120, 20)

        comboInputEncode.TabIndex = 1

        ' comboSourceEncode
        comboSourceEncode.DropDownStyle = ComboBoxStyle.DropDownList
        comboSourceEncode.Items.AddRange(New Object() {StringResources.GetString(1867712230), StringResources.GetString(1867712185), StringResources.GetString(1867712422)})
        comboSourceEncode.Location = New Point(65, 52)

        comboSourceEncode.Name = StringResources.GetString(1867712471)
        comboSourceEncode.Size = New Size(120, 20)

        comboSourceEncode.TabIndex = 3

        ' comboResultEncode
        comboResultEncode.DropDownStyle = ComboBoxStyle.DropDownList
        comboResultEncode.Items.AddRange(New Object() {StringResources.GetString(1867712230), StringResources.GetString(1867712185), StringResources.GetString(1867712422)})
        comboResultEncode.Location = New Point(65, 79)

        comboResultEncode.Name = StringResources.GetString(1867712448)
        comboResultEncode.Size = New Size(120, 20)

        comboResultEncode.TabIndex = 5

        ' buttonEncode
        buttonEncode.FlatStyle = FlatStyle.System
        buttonEncode.Location = New Point(15, 140)

        buttonEncode.Name = StringResources.GetString(1867712493)
        buttonEncode.Size = New Size(170, 50)

        buttonEncode.TabIndex = 6
        buttonEncode.Text = StringResources.GetString(1867712347)

        ' labelInputEncode
        labelInputEncode.Location = New Point(15, 25)

        labelInputEncode.Name = StringResources.GetString(1867712542)
        labelInputEncode.Size = New Size(50, 20)

        labelInputEncode.TabIndex = 0
        labelInputEncode.Text = StringResources.GetString(1867712523)

        labelInputEncode.TextAlign = ContentAlignment.MiddleCenter

        ' labelSourceEncode
        labelSourceEncode.Location = New Point(15, 52)

        labelSourceEncode.Name = StringResources.GetString(1867712572)
        labelSourceEncode.Size = New Size(50, 20)

        labelSourceEncode.TabIndex = 2
        labelSourceEncode.Text = StringResources.GetString(1867712553)

        labelSourceEncode.TextAlign = ContentAlignment.MiddleCenter

        ' labelResultEncode
        labelResultEncode.Location = New Point(15, 79)

        labelResultEncode.Name = StringResources.GetString(1867712546)
        labelResultEncode.Size = New Size(50, 20)

        labelResultEncode.TabIndex = 4
        labelResultEncode.Text = StringResources.GetString(1867712591)

        labelResultEncode.TextAlign = ContentAlignment.MiddleCenter


        '*********************************

        ' groupDecode
        groupDecode.Controls.Add(comboInputEncodeDeco)
        groupDecode.Controls.Add(comboSourceEncodeDeco)
        groupDecode.Controls.Add(comboResultEncodeDeco)
        groupDecode.Controls.Add(buttonDecode)
        groupDecode.Controls.Add(labelInputEncodeDeco)
        groupDecode.Controls.Add(labelSourceEncodeDeco)
        groupDecode.Controls.Add(labelResultEncodeDeco)
        groupDecode.FlatStyle = FlatStyle.System
        groupDecode.Location = New Point(15, 289)

        groupDecode.Name = StringResources.GetString(1867712576)
        groupDecode.Size = New Size(200, 235)

        groupDecode.TabIndex = 3
        groupDecode.TabStop = False
        groupDecode.Text = StringResources.GetString(1867712626)

        ' comboInputEncodeDeco
        comboInputEncodeDeco.DropDownStyle = ComboBoxStyle.DropDownList
        comboInputEncodeDeco.Items.AddRange(New Object() {StringResources.GetString(1867712330), StringResources.GetString(1867712361), StringResources.GetString(1867712396)})

        comboInputEncodeDeco.Location = New Point(65, 25)

        comboInputEncodeDeco.Name = StringResources.GetString(1867712611)
        comboInputEncodeDeco.Size = New Size(120, 20)

        comboInputEncodeDeco.TabIndex = 1

        ' comboSourceEncodeDeco
        comboSourceEncodeDeco.DropDownStyle = ComboBoxStyle.DropDownList
        comboSourceEncodeDeco.Items.AddRange(New Object() {StringResources.GetString(1867712230), StringResources.GetString(1867712185), StringResources.GetString(1867712422)})
        comboSourceEncodeDeco.Location = New Point(65, 52)

        comboSourceEncodeDeco.Name = StringResources.GetString(1867712652)
        comboSourceEncodeDeco.Size = New Size(120, 20)

        comboSourceEncodeDeco.TabIndex = 3

        ' comboResultEncodeDeco
        comboResultEncodeDeco.DropDownStyle = ComboBoxStyle.DropDownList

        comboResultEncodeDeco.Items.AddRange(New Object() {StringResources.GetString(1867712230), StringResources.GetString(1867712185), StringResources.GetString(1867712422)})
        comboResultEncodeDeco.Location = New Point(65, 79)

        comboResultEncodeDeco.Name = StringResources.GetString(1867712697)
        comboResultEncodeDeco.Size = New Size(120, 20)

        comboResultEncodeDeco.TabIndex = 5

        ' buttonDecode
        buttonDecode.FlatStyle = FlatStyle.System
        buttonDecode.Location = New Point(15, 140)

        buttonDecode.Name = StringResources.GetString(1867712682)
        buttonDecode.Size = New Size(170, 50)

        buttonDecode.TabIndex = 6
        buttonDecode.Text = StringResources.GetString(1867712626)

        ' labelInputEncodeDeco
        labelInputEncodeDeco.Location = New Point(15, 25)

        labelInputEncodeDeco.Name = StringResources.GetString(1867712727)
        labelInputEncodeDeco.Size = New Size(50, 20)

        labelInputEncodeDeco.TabIndex = 0
        labelInputEncodeDeco.Text = StringResources.GetString(1867712523)

        labelInputEncodeDeco.TextAlign = ContentAlignment.MiddleCenter

        ' labelSourceEncodeDeco
        labelSourceEncodeDeco.Location = New Point(15, 52)

        labelSourceEncodeDeco.Name = StringResources.GetString(1867712704)
        labelSourceEncodeDeco.Size = New Size(50, 20)

        labelSourceEncodeDeco.TabIndex = 2
        labelSourceEncodeDeco.Text = StringResources.GetString(1867712553)

        labelSourceEncodeDeco.TextAlign = ContentAlignment.MiddleCenter

        ' labelResultEncodeDeco
        labelResultEncodeDeco.Location = New Point(15, 79)

        labelResultEncodeDeco.Name = StringResources.GetString(1867712749)
        labelResultEncodeDeco.Size = New Size(50, 20)

        labelResultEncodeDeco.TabIndex = 4
        labelResultEncodeDeco.Text = StringResources.GetString(1867712591)

        labelResultEncodeDeco.TextAlign = ContentAlignment.MiddleCenter

        '***********************************

        ' EncodingForm
        AutoScaleMode = AutoScaleMode.None
        ClientSize = New Size(744, 538)

        Controls.Add(Me.panelText2)
        Controls.Add(Me.panelText1)
        Controls.Add(Me.groupEncode)
        Controls.Add(Me.groupDecode)
        Controls.Add(Me.menuMain)

        FormBorderStyle = FormBorderStyle.FixedSingle
        Icon = CType(resources.GetObject(StringResources.GetString(1867712798)), Icon)
        MainMenuStrip = Me.menuMain
        MaximizeBox = False
        Name = StringResources.GetString(1867712777)
        StartPosition = FormStartPosition.CenterScreen
        Text = StringResources.GetString(1867710489)
        menuMain.ResumeLayout(False)
        menuMain.PerformLayout()
        Me.panelText2.ResumeLayout(False)
        Me.panelText1.ResumeLayout(False)
        Me.groupEncode.ResumeLayout(False)
        Me.groupDecode.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub
#End Region
End Class
