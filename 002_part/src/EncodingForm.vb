' Lets the user encode or decode data with one of three schemes: Base64 through Convert, the
' __baseCode codec or the __qtcode codec. Each button reads its source from text pane 1, text pane
' 2 or a chosen file, runs the scheme picked in a combo, and sends the result to a pane or to a
' file. Text becomes bytes through Encoding.Default in both directions. The six combo indices are
' written to an ini section named after the form when it closes, and read back on load. Both codec
' objects are created once and shared by every click.
Option Explicit On
Imports System.Text
Imports System.IO

''' <summary>
''' 主界面窗体, 文本与文件的编码和解码
''' </summary>
Public NotInheritable Class EncodingForm
    '算法定义
    Private __baseCode As SubstitutionCodec
    ''' <summary>
    ''' Index 1 of either scheme combo selects __baseCode and index 2 selects __qtcode, in both
    ''' encode and decode.
    ''' </summary>
    Private __qtcode As QuotedPrintableCodec

    '默认构造函数
    Public Sub New()
        ' The codecs are assigned before InitializeComponent, so both fields are set before any
        ' handler can run.
        MyBase.New()

        '初始化算法对象
        __baseCode = New SubstitutionCodec()
        __qtcode = New QuotedPrintableCodec()

        InitializeComponent()

        Return
    End Sub

#Region "私有函数"
#Region "函数操作"
    ''' <summary>
    ''' Returns the whole chosen file as bytes. It returns Nothing when the dialog gives an empty
    ''' name, or after a message when the file can't be opened; callers treat Nothing as a cancel.
    ''' </summary>
    Private Function __LoadFile() As Byte()
        Dim reader As BinaryReader
        Dim fileName As String = FileDialogHelper.ShowOpenFileDialog(StringResources.GetString(1867712830), String.Empty, String.Empty, String.Empty)
        ' Repaints the form just after the dialog closes, so the area it covered is redrawn before
        ' the read.
        Update()

        If fileName = String.Empty Then
            Return Nothing
        End If

        Dim stream As FileStream
        Dim fileData As Byte()

        ' 打开文件
        Try
            stream = New FileStream(fileName, FileMode.Open, FileAccess.Read)
        Catch
            Dim msg As String = StringResources.GetString(1867712819)

            MessageBox.Show(msg, StringResources.GetString(1867711783), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return Nothing
        End Try

        reader = New BinaryReader(stream)
        Try
            ' The buffer is sized from the stream length, so an empty file gives a zero-length
            ' array rather than Nothing and still goes on to the decoder.
            fileData = New Byte(CInt(stream.Length) - 1) {}

            ' 读取文件数据
            reader.Read(fileData, 0, CInt(stream.Length))
        Finally
            ' Both objects are closed in Finally, so the handle is released even if Read throws;
            ' that exception still reaches the caller.
            stream.Close()
            reader.Close()
        End Try
        GC.Collect()

        Return fileData
    End Function

    ''' <summary>
    ''' Writes the bytes to a chosen file and returns True. It returns False for Nothing input or a
    ''' cancelled dialog, and after a message when opening or writing fails.
    ''' </summary>
    Private Function __SaveFile(dataStream As Byte()) As Boolean
        If dataStream Is Nothing Then
            Return False
        End If

        Dim writer As BinaryWriter
        Dim fileName As String = FileDialogHelper.ShowSaveFileDialog(StringResources.GetString(1867712842), String.Empty, String.Empty, String.Empty)
        Update()

        If fileName = String.Empty Then
            Return False
        End If

        Dim stream As FileStream

        ' 打开文件
        Try
            ' An existing file is truncated through FileMode.Create; CreateNew throws if the file
            ' appears in between, and that lands in the Catch.
            If File.Exists(fileName) Then
                stream = New FileStream(fileName, FileMode.Create, FileAccess.Write)
            Else
                stream = New FileStream(fileName, FileMode.CreateNew, FileAccess.Write)
            End If
        Catch
            Dim msg As String = StringResources.GetString(1867712895)
            MessageBox.Show(msg, StringResources.GetString(1867711783), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try

        writer = New BinaryWriter(stream)

        Try
            ' 写入文件
            If Not dataStream Is Nothing Then
                ' BinaryWriter.Write(Byte()) writes the raw bytes with no length prefix, so the
                ' file holds exactly dataStream.
                writer.Write(dataStream)
            End If
        Catch
            MessageBox.Show(StringResources.GetString(1867712895), StringResources.GetString(1867711783), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Finally
            ' Finally also runs after the Return False in the Catch, so the stream is closed on
            ' every path.
            stream.Close()
            writer.Close()
            GC.Collect()
        End Try

        Return True
    End Function
#End Region

#Region "菜单事件"
    ''' <summary>
    ''' Restores the window position, then each combo index from the ini section named after the
    ''' form, using a resource default when a key is missing.
    ''' </summary>
    Private Sub __EncodingForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim config As FormLayoutStore = New FormLayoutStore()
        Dim ini As IniFile = New IniFile()

        config.RestoreLocation(Me)

        ' All six assignments share one Try, so the first value that fails to parse or is out of
        ' range stops the rest, and those combos keep their designer state.
        Try
            '恢复窗体属性
            comboInputEncode.SelectedIndex = Integer.Parse(ini.ReadValue(Name, StringResources.GetString(1867712908), StringResources.GetString(1867711127)))
            comboSourceEncode.SelectedIndex = Integer.Parse(ini.ReadValue(Name, StringResources.GetString(1867712898), StringResources.GetString(1867711127)))
            comboResultEncode.SelectedIndex = Integer.Parse(ini.ReadValue(Name, StringResources.GetString(1867712944), StringResources.GetString(1867711119)))

            comboInputEncodeDeco.SelectedIndex = Integer.Parse(ini.ReadValue(Name, StringResources.GetString(1867712934), StringResources.GetString(1867711127)))
            comboSourceEncodeDeco.SelectedIndex = Integer.Parse(ini.ReadValue(Name, StringResources.GetString(1867712980), StringResources.GetString(1867711119)))
            comboResultEncodeDeco.SelectedIndex = Integer.Parse(ini.ReadValue(Name, StringResources.GetString(1867712970), StringResources.GetString(1867711127)))
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Writes the same six keys the Load handler reads, so the key resources here and there must
    ''' match; a combo with no selection stores -1.
    ''' </summary>
    Private Sub __EncodingForm_Closing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim config As FormLayoutStore = New FormLayoutStore()
        Dim ini As IniFile = New IniFile()

        config.SaveLocation(Me)

        '保存窗体属性
        ini.WriteValue(Name, StringResources.GetString(1867712908), comboInputEncode.SelectedIndex.ToString())
        ini.WriteValue(Name, StringResources.GetString(1867712898), comboSourceEncode.SelectedIndex.ToString())
        ini.WriteValue(Name, StringResources.GetString(1867712944), comboResultEncode.SelectedIndex.ToString())

        ini.WriteValue(Name, StringResources.GetString(1867712934), comboInputEncodeDeco.SelectedIndex.ToString())
        ini.WriteValue(Name, StringResources.GetString(1867712980), comboSourceEncodeDeco.SelectedIndex.ToString())
        ini.WriteValue(Name, StringResources.GetString(1867712970), comboResultEncodeDeco.SelectedIndex.ToString())
    End Sub

    Private Sub __menuFileExit_Click(sender As Object, e As EventArgs) Handles menuFileExit.Click
        Close()
    End Sub

    Private Sub __menuHelpReadme_Click(sender As Object, e As EventArgs) Handles menuHelpReadme.Click
        ' No separator is inserted between StartupPath and the resource string.
        Dim readmeFile As String = Application.StartupPath + StringResources.GetString(1867713016)
        If File.Exists(readmeFile) Then
            ' Process.Start on a document path opens it with the shell's associated program.
            Process.Start(readmeFile)
        Else
            Dim msg As String = StringResources.GetString(1867713002)
            MessageBox.Show(msg, StringResources.GetString(1867711783), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub __menuHelpWebsite_Click(sender As Object, e As EventArgs) Handles menuHelpWebsite.Click
        ' Any failure to launch is ignored silently.
        Try
            Process.Start(StringResources.GetString(1867710568))
        Catch
        End Try
    End Sub

    Private Sub __menuHelpAbout_Click(sender As Object, e As EventArgs) Handles menuHelpAbout.Click
        Dim aboutForm As AboutDialog
        Dim msg As String = String.Empty
        ' The same separator resource goes between sections, and it is appended twice in a row
        ' after the release text.
        msg = msg & StringResources.GetString(1867713075) & AppInfo.VersionText
        msg &= StringResources.GetString(1867710946)
        msg = msg & StringResources.GetString(1867713118) & AppInfo.ReleaseText
        msg &= StringResources.GetString(1867710946)
        msg &= StringResources.GetString(1867710946)
        msg &= StringResources.GetString(1867713093)
        msg &= StringResources.GetString(1867710946)
        msg &= StringResources.GetString(1867713164)
        msg &= StringResources.GetString(1867710946)
        msg &= AppInfo.FooterText

        aboutForm = New AboutDialog()
        aboutForm.SetTitle(AppInfo.ProductTitle)
        aboutForm.SetIcon(DialogIconKind.Information)
        aboutForm.SetMessage(msg)
        aboutForm.SetLink(StringResources.GetString(1867710568))
        aboutForm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' The source comes from comboSourceEncode and the scheme from comboInputEncode. The text
    ''' result goes to the target set by comboResultEncode.
    ''' </summary>
    Private Sub buttonEncode_Click(sender As Object, e As EventArgs) Handles buttonEncode.Click
        Dim fileData As Byte()
        Dim sourceText As String = String.Empty
        Dim targetText As String = String.Empty
        fileData = Nothing

        Cursor.Current = Cursors.WaitCursor

        ' The item order follows comboSourceEncode's list. Item 0 shares its caption with
        ' panelText1, which holds textSource1, so index 0 maps to textSource1 and index 1 to
        ' textSource2.
        Select Case comboSourceEncode.SelectedIndex
            Case 0        '文本编辑1
                sourceText = textSource1.Text
                Exit Select
            Case 1        '文本编辑2
                sourceText = textSource2.Text
                Exit Select
            Case 2         '文件
                fileData = __LoadFile()
                If fileData Is Nothing Then
                    Cursor.Current = Cursors.Default
                    Return
                End If
        End Select

        ' fileData stays Nothing for text sources, which selects the string overloads. With no
        ' scheme selected (index -1) no Case matches and targetText stays empty, so the target
        ' pane is cleared or an empty file is saved.
        If fileData Is Nothing Then
            Select Case comboInputEncode.SelectedIndex
                Case 0
                    Dim sourceBytes As Byte()

                    ' Example: "Hi" in Encoding.Default gives bytes 48 69 (hex), and Convert turns
                    ' them into "SGk=".
                    sourceBytes = Encoding.Default.GetBytes(sourceText)
                    targetText = Convert.ToBase64String(sourceBytes)
                    Exit Select
                Case 1
                    ' The codecs get Encoding.Default, the same encoding case 0 uses to turn text
                    ' into bytes.
                    targetText = __baseCode.EncodeString(sourceText, Encoding.Default)
                    Exit Select
                Case 2
                    targetText = __qtcode.EncodeString(sourceText, Encoding.Default)
                    Exit Select
            End Select
        Else
            Select Case comboInputEncode.SelectedIndex
                Case 0
                    targetText = Convert.ToBase64String(fileData)
                    Exit Select
                Case 1
                    targetText = __baseCode.Encode(fileData)
                    Exit Select
                Case 2
                    targetText = __qtcode.Encode(fileData)
                    Exit Select
            End Select
        End If

        Select Case comboResultEncode.SelectedIndex
            Case 0
                '文本编辑1
                textSource1.Text = targetText
                Exit Select
            Case 1
                '文本编辑2
                textSource2.Text = targetText
                Exit Select
            Case 2
                '文件
                Dim resultBytes As Byte()

                ' The encoded text is saved as Encoding.Default bytes, and the decoder's file path
                ' reads files back with Encoding.Default.GetString.
                resultBytes = Encoding.Default.GetBytes(targetText)
                __SaveFile(resultBytes)
                Exit Select
        End Select

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Works like buttonEncode in reverse: a text source is decoded to bytes, which are shown as
    ''' Encoding.Default text or saved raw.
    ''' </summary>
    Private Sub buttonDecode_Click(sender As Object, e As EventArgs) Handles buttonDecode.Click
        Dim fileData As Byte()
        Dim sourceText As String = String.Empty
        fileData = Nothing
        ' When comboInputEncodeDeco has no selection, no Case assigns, and this empty array is
        ' what reaches the output.
        Dim targetBytes As Byte() = New Byte(-1) {}

        Cursor.Current = Cursors.WaitCursor

        Select Case comboSourceEncodeDeco.SelectedIndex
            Case 0
                '文本编辑1
                sourceText = textSource1.Text
                Exit Select
            Case 1
                '文本编辑2
                sourceText = textSource2.Text
                Exit Select
            Case 2
                '文件
                fileData = __LoadFile()
                If fileData Is Nothing Then
                    Cursor.Current = Cursors.Default
                    Return
                End If
                Exit Select
        End Select

        Try
            ' isSkipped is passed to both codec decoders and stays False for Base64. When it is
            ' True afterwards, a notice is shown but the decoded bytes are still used.
            Dim isSkipped As Boolean = False

            If fileData Is Nothing Then
                Select Case comboInputEncodeDeco.SelectedIndex
                    Case 0
                        ' Convert.FromBase64String throws FormatException on malformed input,
                        ' which the Catch below handles; "SGk=" decodes back to 48 69.
                        targetBytes = Convert.FromBase64String(sourceText)
                        Exit Select
                    Case 1
                        targetBytes = __baseCode.Decode(sourceText, isSkipped)
                        Exit Select
                    Case 2
                        targetBytes = __qtcode.Decode(sourceText, isSkipped)
                        Exit Select
                End Select
            Else
                Dim strData As String

                ' A file source is read as Encoding.Default text before decoding, so its content
                ' is handled as encoded text rather than as raw bytes.
                strData = Encoding.Default.GetString(fileData)

                Select Case comboInputEncodeDeco.SelectedIndex
                    Case 0
                        targetBytes = Convert.FromBase64String(strData)
                        Exit Select
                    Case 1
                        targetBytes = __baseCode.Decode(strData, isSkipped)
                        Exit Select
                    Case 2
                        targetBytes = __qtcode.Decode(strData, isSkipped)
                        Exit Select
                End Select
            End If

            If isSkipped Then
                Dim msg As String = StringResources.GetString(1867713237)
                MessageBox.Show(msg, StringResources.GetString(1867711783), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch
            ' New Byte(-1) {} is a zero-length array. It keeps targetBytes non-null for GetString
            ' and __SaveFile, so a failed decode clears the target pane or writes an empty file.
            targetBytes = New Byte(-1) {}

            ' Exceptions from every decoder path end here, and control then falls through to the
            ' output step.
            Dim msg As String = StringResources.GetString(1867713334)
            MessageBox.Show(msg, StringResources.GetString(1867711783), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        Select Case comboResultEncodeDeco.SelectedIndex
            Case 0
                '文本编辑1
                textSource1.Text = Encoding.Default.GetString(targetBytes)
                Exit Select
            Case 1
                '文本编辑2
                textSource2.Text = Encoding.Default.GetString(targetBytes)
                Exit Select
            Case 2
                '文件
                __SaveFile(targetBytes)
                Exit Select
        End Select
        ' The Catch does not return, so the cursor is reset here after a decode failure as well.
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' buttonClear1 sits in panelText1, so it clears textSource1, the pane beside it.
    ''' </summary>
    Private Sub buttonClear1_Click(sender As Object, e As EventArgs) Handles buttonClear1.Click
        ' Clearing touches only the pane; the combo selections and the ini values are unchanged.
        textSource1.Clear()
    End Sub

    ''' <summary>
    ''' buttonClear2 sits in panelText2 and clears textSource2.
    ''' </summary>
    Private Sub buttonClear2_Click(sender As Object, e As EventArgs) Handles buttonClear2.Click
        textSource2.Clear()
    End Sub
#End Region
#End Region
End Class
