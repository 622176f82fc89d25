''' <summary>
''' Unit tests for the escape codec, the substitution codec and the settings store. The codec tests
''' encode and decode small byte arrays and compare them with literal text, and they check the
''' decoders' invalid flag after each call. The settings tests share one temp file path. xUnit
''' creates a new instance of the class for each test, so every test gets its own empty temp file,
''' and a value written through one object is read back through another object built on the same
''' path.
''' </summary>
Public Class QuotedPrintableCodecTests
    Private ReadOnly codec As New QuotedPrintableCodec()

    <Fact>
    Public Sub EncodeKeepsPlainCharactersAndEscapesTheRest()
        ' Bytes 65 and 122 stay as the letters A and z, byte 10 shows as |0A and byte 200 as |C8,
        ' so escapes carry two uppercase hex digits; a Nothing input gives an empty string.
        Assert.Equal("A|0A^(z|C8", codec.Encode(New Byte() {65, 10, 40, 122, 200}))
        Assert.Equal(String.Empty, codec.Encode(Nothing))
    End Sub

    <Theory>
    <InlineData(80, 75)>
    <InlineData(73, 73)>
    <InlineData(74, 74)>
    Public Sub LongOutputIsWrappedWithoutSplittingAnEscape(letters As Integer, firstLine As Integer)
        ' The input is a run of letters, one byte 10, then ten letters. With 73 or 74 letters, the
        ' three-character escape for byte 10 would reach 76 or 77, past 75, so the line must break
        ' just before it. With 80 letters, the line simply breaks at 75.
        Dim bytes As Byte() = Enumerable.Repeat(CByte(97), letters).Concat({CByte(10)}).Concat(Enumerable.Repeat(CByte(98), 10)).ToArray()
        ' A wrap is a backslash followed by CRLF, so splitting on it leaves only the content of
        ' each line for the length checks.
        Dim lines As String() = codec.Encode(bytes).Split({"\" & vbCrLf}, StringSplitOptions.None)
        Assert.Equal(firstLine, lines(0).Length)
        Assert.All(lines, Sub(line) Assert.True(line.Length <= 75))
        ' Joining the lines removes the wrap markers, and decoding the result must return every
        ' original byte.
        Assert.Equal(bytes, codec.Decode(String.Join("", lines)))
    End Sub

    <Fact>
    Public Sub EncodeStringKeepsLineBreaksAsCrLf()
        ' A lone LF and a CRLF both come out as CRLF, so the output has the same line breaks
        ' whatever the input used.
        Assert.Equal("a" & vbCrLf & "b" & vbCrLf & "c", codec.EncodeString("a" & vbLf & "b" & vbCrLf & "c", Encoding.ASCII))
    End Sub

    <Fact>
    Public Sub DecodeFlagsABadEscapeAndACharacterAbove255()
        Dim invalid As Boolean
        ' Lowercase hex after the escape character is accepted and does not set the flag.
        Assert.Equal(New Byte() {65, 10}, codec.Decode("A|0a", invalid))
        Assert.False(invalid)
        ' zz is not hex, so the pipe is kept as byte 124, each z is kept as 122, and the flag is
        ' set.
        Assert.Equal(New Byte() {124, 122, 122}, codec.Decode("|zz", invalid))
        Assert.True(invalid)
        ' ChrW(256) does not fit in a byte, so it is dropped and flagged.
        Assert.Equal(New Byte() {65}, codec.Decode("A" & ChrW(256), invalid))
        Assert.True(invalid)
    End Sub
End Class

Public Class SubstitutionCodecTests
    Private ReadOnly codec As New SubstitutionCodec()

    <Fact>
    Public Sub DecodeGivesBackEveryByteThatEncodeTook()
        ' All 256 byte values are used, so every Base64 character and the padding appear in the
        ' code.
        Dim bytes As Byte() = Enumerable.Range(0, 256).Select(Function(i) CByte(i)).ToArray()
        Dim code As String = codec.Encode(bytes)
        ' The flag starts True, so the later False shows that Decode resets it.
        Dim invalid As Boolean = True
        Assert.NotEqual(Convert.ToBase64String(bytes), code)
        ' The CRLF inserted at index 40 must be skipped without setting the flag.
        Assert.Equal(bytes, codec.Decode(code.Insert(40, vbCrLf), invalid))
        Assert.False(invalid)
        Assert.Equal(String.Empty, codec.EncodeString(String.Empty, Encoding.ASCII))
    End Sub

    <Fact>
    Public Sub DecodeSkipsAndFlagsACharacterOutsideItsTable()
        Dim invalid As Boolean
        ' The * is not in the code table, so it is skipped and flagged, and the rest still
        ' decodes.
        Assert.Equal(Encoding.ASCII.GetBytes("Hello World"), codec.Decode("1Td59TZm*dGJg9TL=", invalid))
        Assert.True(invalid)
    End Sub
End Class

Public Class SettingsStoreTests
    Private ReadOnly path As String = IO.Path.GetTempFileName()

    <Fact>
    Public Sub IniFileTrimsValuesKeepsEmptyOnesAndFallsBackToTheDefault()
        Dim ini As New IniFile(path)
        ' Surrounding spaces are trimmed on read, an empty value reads back as empty instead of
        ' the default, and only a missing key gives x.
        ini.WriteValue("Form", "Trimmed", "  7  ")
        ini.WriteValue("Form", "Empty", "")
        Assert.Equal("7", ini.ReadValue("Form", "Trimmed", "x"))
        Assert.Equal("", ini.ReadValue("Form", "Empty", "x"))
        Assert.Equal("x", ini.ReadValue("Form", "Absent", "x"))
    End Sub

    <Fact>
    Public Sub FormLayoutStoreRestoresPositionSizeAndState()
        Dim store As New FormLayoutStore(path)
        Dim saved As New Form() With {.Name = "Layout", .Left = 10, .Top = 20, .Width = 300, .Height = 200}
        store.SaveLocation(saved)
        store.SaveSize(saved)
        ' The window is maximized only after its location and size are saved, so the stored bounds
        ' are the normal ones.
        saved.WindowState = FormWindowState.Maximized
        store.SaveWindowState(saved)

        Dim restored As New Form() With {.Name = "Layout"}
        store.RestoreLocation(restored)
        store.RestoreSize(restored)
        store.RestoreWindowState(restored)
        Assert.Equal({10, 20, 300, 200}, {restored.Left, restored.Top, restored.Width, restored.Height})
        Assert.Equal(FormWindowState.Maximized, restored.WindowState)
    End Sub

    <Fact>
    Public Sub FormLayoutStoreLeavesTheFormAsItWasForABadValue()
        ' Left is not a number, so RestoreLocation must leave both Left and Top unchanged.
        Call New IniFile(path).WriteValue("Layout", "Left", "left")
        Dim form As New Form() With {.Name = "Layout", .Left = 33, .Top = 44}
        Call New FormLayoutStore(path).RestoreLocation(form)
        Assert.Equal({33, 44}, {form.Left, form.Top})
    End Sub
End Class
