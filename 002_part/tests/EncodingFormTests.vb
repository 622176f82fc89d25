<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test drives the form's private handlers through reflection. Answer searches
''' Application.OpenForms across the whole process, so the assembly attribute above runs the tests
''' one at a time and keeps one test from picking up another test's dialogs.
''' </summary>
Public Class EncodingFormTests
    Private Const Base64 As Integer = 0, Substitution As Integer = 1, Escape As Integer = 2
    ''' <summary>
    ''' These values are the indexes of the source and target combo items: top pane, bottom pane and
    ''' file.
    ''' </summary>
    Private Const TopPane As Integer = 0, BottomPane As Integer = 1, AFile As Integer = 2
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>
    ''' The first three names are the encode row (algorithm, source, target) and the last three are
    ''' the decode row, so a first index of 0 or 3 in Choose picks the row.
    ''' </summary>
    Private Shared ReadOnly Choices As String() = {"comboInputEncode", "comboSourceEncode", "comboResultEncode",
                                                   "comboInputEncodeDeco", "comboSourceEncodeDeco", "comboResultEncodeDeco"}
    Private ReadOnly form As New EncodingForm()

    Private Shared Function Field(Of T)(target As EncodingForm, name As String) As T
        ' GetField returns Nothing for a name the form does not have, so a renamed field makes
        ' this line throw NullReferenceException.
        Return CType(GetType(EncodingForm).GetField(name, Hidden).GetValue(target), T)
    End Function

    Private Shared Sub Run(target As EncodingForm, handler As String, e As EventArgs)
        ' Each handler takes a sender and an EventArgs, and the form itself is passed as the
        ' sender.
        GetType(EncodingForm).GetMethod(handler, Hidden).Invoke(target, New Object() {target, e})
    End Sub

    Private Shared Sub Choose(target As EncodingForm, first As Integer, ParamArray indexes As Integer())
        ' The combos are set one after another, starting from first. For example, Choose(form, 3,
        ' 1, 1, 0) sets comboInputEncodeDeco to 1, comboSourceEncodeDeco to 1 and
        ' comboResultEncodeDeco to 0.
        For i As Integer = 0 To indexes.Length - 1
            Field(Of ComboBox)(target, Choices(first + i)).SelectedIndex = indexes(i)
        Next
    End Sub

    Private Function Pane(index As Integer) As RichTextBox
        ' Any index other than TopPane maps to textSource2.
        Return Field(Of RichTextBox)(form, If(index = TopPane, "textSource1", "textSource2"))
    End Function

    Private Sub Encode(algorithm As Integer, source As Integer, target As Integer)
        Choose(form, 0, algorithm, source, target)
        Run(form, "buttonEncode_Click", EventArgs.Empty)
    End Sub

    Private Sub Decode(algorithm As Integer, source As Integer, target As Integer)
        Choose(form, 3, algorithm, source, target)
        Run(form, "buttonDecode_Click", EventArgs.Empty)
    End Sub

    ''' <summary>Hands each modal window that opens next, in turn, to its answer, from a timer.</summary>
    Private Shared Sub Answer(ParamArray answers As Action(Of Form)())
        ' Answer must be called before the handler that opens the window, because ShowDialog
        ' blocks; the Windows Forms timer still ticks inside the modal message loop.
        Dim queue As New Queue(Of Action(Of Form))(answers)
        Dim handled As New List(Of Form)()
        Dim timer As New Timer() With {.Interval = 100}
        AddHandler timer.Tick,
            Sub(s, e)
                ' LastOrDefault takes the newest modal form. The handled list keeps a dialog that
                ' is still closing from being given the next answer.
                Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso Not handled.Contains(f))
                If dialog Is Nothing Then Return
                handled.Add(dialog)
                queue.Dequeue()(dialog)
                ' The timer is disposed only when every answer has been used. If fewer dialogs
                ' open, it keeps ticking.
                If queue.Count = 0 Then timer.Dispose()
            End Sub
        timer.Start()
    End Sub

    Private Shared Function FileName(path As String) As Action(Of Form)
        Return Sub(dialog)
                   ' The file dialog's editable combo is taken as the name box, and AcceptButton
                   ' confirms the name typed into it.
                   dialog.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   CType(dialog.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    Private Shared Function NameAndClose(shown As List(Of String)) As Action(Of Form)
        Return Sub(dialog)
                   ' Only the type name is recorded, so a test can check that exactly one message
                   ' box appeared.
                   shown.Add(dialog.GetType().Name)
                   dialog.Close()
               End Sub
    End Function

    <Theory>
    <InlineData(Base64, "SGVsbG8gV29ybGQ=")>
    <InlineData(Substitution, "1Td59TZmdGJg9TL=")>
    <InlineData(Escape, "Hello|20World")>
    Public Sub EncodeWritesTheTopPaneEncodedIntoTheBottomOne(algorithm As Integer, code As String)
        ' In the escape output the space becomes |20, and the other characters stay as they are.
        Pane(TopPane).Text = "Hello World"
        Encode(algorithm, TopPane, BottomPane)
        Assert.Equal(code, Pane(BottomPane).Text)
    End Sub

    <Theory>
    <InlineData(Base64, "SGVsbG8gV29ybGQ=")>
    <InlineData(Substitution, "1Td59TZmdGJg9TL=")>
    <InlineData(Escape, "Hello|20World")>
    Public Sub DecodeWritesTheBottomPaneDecodedIntoTheTopOne(algorithm As Integer, code As String)
        Pane(BottomPane).Text = code
        Decode(algorithm, BottomPane, TopPane)
        Assert.Equal("Hello World", Pane(TopPane).Text)
    End Sub

    <Fact>
    Public Sub EachClearButtonEmptiesThePaneBesideIt()
        Pane(TopPane).Text = "one"
        Pane(BottomPane).Text = "two"
        Run(form, "buttonClear1_Click", EventArgs.Empty)
        ' Clear1 leaves the bottom pane untouched, and the check after Clear2 shows that the
        ' bottom pane is emptied.
        Assert.Equal({"", "two"}, {Pane(TopPane).Text, Pane(BottomPane).Text})
        Run(form, "buttonClear2_Click", EventArgs.Empty)
        Assert.Equal("", Pane(BottomPane).Text)
    End Sub

    <Fact>
    Public Sub WhatClosingWritesTheNextStartRestores()
        Dim chosen As Integer() = {2, 1, 0, 1, 0, 2}
        ' Six indexes run on from the encode row into the decode row, so every combo gets a value
        ' that is checked on its own.
        Choose(form, 0, chosen)
        form.Left = 123
        form.Top = 45
        ' Closing writes the settings, and Load on a new form reads them back.
        Run(form, "__EncodingForm_Closing", New FormClosingEventArgs(CloseReason.UserClosing, False))

        Dim nextForm As New EncodingForm()
        Run(nextForm, "__EncodingForm_Load", EventArgs.Empty)

        Assert.Equal(chosen, Choices.Select(Function(c) Field(Of ComboBox)(nextForm, c).SelectedIndex))
        Assert.Equal({123, 45}, {nextForm.Left, nextForm.Top})
    End Sub

    <Fact>
    Public Sub AboutOpensTheAboutBoxWithTheComposedMessage()
        Dim shown As New List(Of String)()
        Answer(Sub(dialog)
                   shown.Add(dialog.GetType().Name)
                   shown.Add(dialog.Text)
                   shown.AddRange(dialog.Controls.Cast(Of Control)().Select(Function(c) c.Text))
                   dialog.Close()
               End Sub)
        Run(form, "__menuHelpAbout_Click", EventArgs.Empty)

        ' The title comes first, and the message must hold the version, then the release, and end
        ' with the footer.
        Assert.Equal({"AboutDialog", AppInfo.ProductTitle}, shown.Take(2))
        Assert.Contains(shown, Function(text) text.IndexOf(AppInfo.VersionText) >= 0 AndAlso
                                              text.IndexOf(AppInfo.ReleaseText) > text.IndexOf(AppInfo.VersionText) AndAlso
                                              text.EndsWith(AppInfo.FooterText))
    End Sub

    <Fact>
    Public Sub ExitClosesTheWindow()
        ' The form is shown first so that exit closes a visible window, which also disposes it.
        form.Show()
        Run(form, "__menuFileExit_Click", EventArgs.Empty)
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub InstructionWithoutItsFileShowsOneMessage()
        Dim shown As New List(Of String)()
        Answer(NameAndClose(shown))
        Run(form, "__menuHelpReadme_Click", EventArgs.Empty)
        ' A single entry shows that one message box appeared and no other window did.
        Assert.Equal({"MessageBoxForm"}, shown)
    End Sub

    <Fact>
    Public Sub LibraryThatCannotBeOpenedLeavesTheWindowOpen()
        form.Show()
        ' The failure to open is absorbed, so the window must stay visible and undisposed.
        Run(form, "__menuHelpWebsite_Click", EventArgs.Empty)
        Assert.True(form.Visible AndAlso Not form.IsDisposed)
    End Sub

    <Fact>
    Public Sub DecodeReadsAFileAndWritesTheBytesToAFile()
        ' AAEC+g== is the Base64 for bytes 0, 1, 2 and 250. The two answers fill the open dialog
        ' first and then the save dialog.
        Dim input As String = Path.GetTempFileName(), output As String = input & ".bin"
        File.WriteAllText(input, "AAEC+g==")
        Answer(FileName(input), FileName(output))
        Decode(Base64, AFile, AFile)
        Assert.Equal(New Byte() {0, 1, 2, 250}, File.ReadAllBytes(output))
    End Sub

    <Fact>
    Public Sub ANewFileThatCannotBeCreatedGivesAMessage()
        Dim shown As New List(Of String)()
        ' GetTempFileName creates a file, and nothing creates the folder named by appending .d, so
        ' creating new.txt inside it fails.
        Answer(FileName(Path.Combine(Path.GetTempFileName() & ".d", "new.txt")), NameAndClose(shown))
        Encode(Base64, TopPane, AFile)
        Assert.Equal({"MessageBoxForm"}, shown)
    End Sub

    <Fact>
    Public Sub UndecodableBase64GivesAnEmptyResultAndAMessage()
        Dim shown As New List(Of String)()
        Answer(NameAndClose(shown))
        ' The top pane starts with text, which shows that a failed decode empties it instead of
        ' leaving it as it was.
        Pane(TopPane).Text = "left as it was"
        Pane(BottomPane).Text = "not*base64"
        Decode(Base64, BottomPane, TopPane)
        Assert.Equal("", Pane(TopPane).Text)
        Assert.Equal({"MessageBoxForm"}, shown)
    End Sub
End Class
