/*
 * xUnit tests that drive MainForm's private handlers and fields through reflection, with parallel
 * test runs disabled for the assembly. Encode and Decode set the three combo box indexes of one
 * direction and invoke its handler, while Answer responds to the modal dialogs a handler opens, in
 * the order they appear. Tests cover both directions for all three algorithms, the clear buttons,
 * config save and restore, the menu handlers, file-to-file encoding, a failed decode and IniFile
 * value handling.
 */
extern alias EncDec;

using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

public class MainFormTests
{
    const BindingFlags Private = BindingFlags.NonPublic | BindingFlags.Instance;
    /// <summary>
    /// Each constant is a combo box index as MainForm's switches read it.
    /// </summary>
    const int Base64 = 0, Substitution = 1, Escape = 2;
    const int FirstPane = 0, SecondPane = 1, AFile = 2;

    /// <summary>
    /// xUnit creates a new class instance per test, so each test gets a fresh form.
    /// </summary>
    readonly MainForm form = new MainForm();

    static T Get<T>(MainForm form, string name)
    {
        return (T)typeof(MainForm).GetField(name, Private).GetValue(form);
    }

    static void Run(MainForm form, string handler, EventArgs e)
    {
        typeof(MainForm).GetMethod(handler, Private).Invoke(form, new object[] { form, e });
    }

    RichTextBox Pane(int pane)
    {
        return Get<RichTextBox>(form, pane == FirstPane ? "encRichTextBox" : "decRichTextBox");
    }

    /// <summary>
    /// Encode settings come first and decode settings start at 3, the offsets Encode and Decode
    /// pass to Choose.
    /// </summary>
    static readonly string[] Choices = { "encAlgorithmComboBox", "encSourceComboBox", "encTargetComboBox", "decAlgorithmComboBox", "decSourceComboBox", "decTargetComboBox" };

    void Encode(int algorithm, int source, int target)
    {
        Choose(form, 0, algorithm, source, target);
        Run(form, "EncodeFunction", EventArgs.Empty);
    }

    void Decode(int algorithm, int source, int target)
    {
        Choose(form, 3, algorithm, source, target);
        Run(form, "DecodeFunction", EventArgs.Empty);
    }

    static void Choose(MainForm form, int first, params int[] indexes)
    {
        for (int i = 0; i < indexes.Length; i++)
            Get<ComboBox>(form, Choices[first + i]).SelectedIndex = indexes[i];
    }

    /// <summary>Hands each modal window that opens next, in turn, to its answer, from a timer.</summary>
    static void Answer(params Action<Form>[] answers)
    {
        // The timer ticks on the UI thread; a modal dialog runs its own message loop, so ticks
        // still fire while the handler under test blocks in ShowDialog. The handled list keeps one
        // dialog from receiving two answers, and the timer is disposed once every answer is used.
        var queue = new Queue<Action<Form>>(answers);
        var handled = new List<Form>();
        var timer = new Timer { Interval = 100 };
        timer.Tick += (s, e) =>
        {
            Form dialog = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Modal && !handled.Contains(f));
            if (dialog == null)
                return;
            handled.Add(dialog);
            queue.Dequeue()(dialog);
            if (queue.Count == 0)
                timer.Dispose();
        };
        timer.Start();
    }

    static Action<Form> FileName(string path)
    {
        return dialog =>
        {
            // Types the path into the dialog's first editable drop-down combo box and presses its
            // accept button.
            dialog.Controls.OfType<ComboBox>().First(c => c.DropDownStyle == ComboBoxStyle.DropDown).Text = path;
            ((Button)dialog.AcceptButton).PerformClick();
        };
    }

    /// <summary>
    /// The same three codes feed the decode theory below, so each pair checks both directions.
    /// </summary>
    [Theory]
    [InlineData(Base64, "SGVsbG8gV29ybGQ=")]
    [InlineData(Substitution, "1Td59TZmdGJg9TL=")]
    [InlineData(Escape, "Hello|20World")]
    public void EncodeWritesTheFirstPaneEncodedIntoTheSecond(int algorithm, string code)
    {
        Pane(FirstPane).Text = "Hello World";
        Encode(algorithm, FirstPane, SecondPane);
        Assert.Equal(code, Pane(SecondPane).Text);
    }

    [Theory]
    [InlineData(Base64, "SGVsbG8gV29ybGQ=")]
    [InlineData(Substitution, "1Td59TZmdGJg9TL=")]
    [InlineData(Escape, "Hello|20World")]
    public void DecodeWritesTheSecondPaneDecodedIntoTheFirst(int algorithm, string code)
    {
        Pane(SecondPane).Text = code;
        Decode(algorithm, SecondPane, FirstPane);
        Assert.Equal("Hello World", Pane(FirstPane).Text);
    }

    [Fact]
    public void EachClearButtonEmptiesItsOwnPane()
    {
        Pane(FirstPane).Text = "one";
        Pane(SecondPane).Text = "two";
        Run(form, "ClearEncAreaFunc", EventArgs.Empty);
        Assert.Equal(new[] { "", "two" }, new[] { Pane(FirstPane).Text, Pane(SecondPane).Text });
        Run(form, "ClearDecAreaFunc", EventArgs.Empty);
        Assert.Equal("", Pane(SecondPane).Text);
    }

    [Fact]
    public void WhatClosingWritesTheNextStartRestores()
    {
        // The program ships its configs folder beside itself; under the test host that is elsewhere.
        Directory.CreateDirectory(Path.Combine(Application.StartupPath, "configs"));
        // Each value is a valid index; the left and top values check that the location is restored
        // as well.
        int[] chosen = { 2, 1, 0, 1, 0, 2 };
        Choose(form, 0, chosen);
        form.Left = 123;
        form.Top = 45;
        Run(form, "SaveConfig", new FormClosingEventArgs(CloseReason.UserClosing, false));

        // A second form stands for the next start and reads back what the first wrote.
        var next = new MainForm();
        Run(next, "LoadConfig", EventArgs.Empty);

        Assert.Equal(chosen, Choices.Select(c => Get<ComboBox>(next, c).SelectedIndex));
        Assert.Equal(new[] { 123, 45 }, new[] { next.Left, next.Top });
    }

    [Fact]
    public void AboutOpensTheAboutBoxWithTheComposedMessage()
    {
        var shown = new List<string>();
        Answer(dialog =>
        {
            shown.Add(dialog.GetType().Name);
            shown.Add(dialog.Text);
            shown.AddRange(dialog.Controls.Cast<Control>().Select(c => c.Text));
            dialog.Close();
        });
        Run(form, "CodersInfo", EventArgs.Empty);

        Assert.Equal("AboutDialog", shown[0]);
        Assert.Equal(AppInfo.ProductTitle, shown[1]);
        // Version must precede release and the footer must end the text, in the order CodersInfo
        // composes it.
        Assert.Contains(shown, text => text.IndexOf(AppInfo.VersionText) >= 0
            && text.IndexOf(AppInfo.ReleaseText) > text.IndexOf(AppInfo.VersionText) && text.EndsWith(AppInfo.FooterText));
    }

    [Fact]
    public void ExitClosesTheWindow()
    {
        // Shown so that Close disposes this non-modal form.
        form.Show();
        Run(form, "CloseApp", EventArgs.Empty);
        Assert.True(form.IsDisposed);
    }

    [Fact]
    public void InstructionWithoutItsFileShowsOneMessage()
    {
        var shown = new List<string>();
        Answer(dialog => { shown.Add(dialog.GetType().Name); dialog.Close(); });
        Run(form, "ReadMeFile", EventArgs.Empty);
        Assert.Equal(new[] { "MessageBoxForm" }, shown);
    }

    [Fact]
    public void LibraryThatCannotBeOpenedLeavesTheWindowOpen()
    {
        form.Show();
        Run(form, "OpenLibrary", EventArgs.Empty);
        Assert.True(form.Visible && !form.IsDisposed);
    }

    [Fact]
    public void EncodeReadsAFileAndWritesTheCodeToAFile()
    {
        // Bytes 0, 1, 2 give AAEC, and 250 padded with zero bits gives +g==; the first answer
        // serves the open dialog, the second the save dialog.
        string input = Path.GetTempFileName(), output = input + ".b64";
        File.WriteAllBytes(input, new byte[] { 0, 1, 2, 250 });
        Answer(FileName(input), FileName(output));
        Encode(Base64, AFile, AFile);
        Assert.Equal("AAEC+g==", File.ReadAllText(output));
    }

    [Fact]
    public void UndecodableBase64GivesAnEmptyResultAndAMessage()
    {
        var shown = new List<string>();
        Answer(dialog => { shown.Add(dialog.GetType().Name); dialog.Close(); });
        Pane(FirstPane).Text = "left as it was";
        Pane(SecondPane).Text = "not*base64";
        // FromBase64String throws on the asterisk, so the catch empties the result and the first
        // pane is cleared after one message box.
        Decode(Base64, SecondPane, FirstPane);
        Assert.Equal("", Pane(FirstPane).Text);
        Assert.Equal(new[] { "MessageBoxForm" }, shown);
    }

    [Fact]
    public void IniFileTrimsValuesKeepsEmptyOnesAndFallsBackToTheDefault()
    {
        // IniFile is reached through the EncDec alias and constructed with a fresh temporary file
        // path.
        var ini = new EncDec::IniFile(Path.GetTempFileName());
        ini.WriteSetting("Form", "Trimmed", "  7  ");
        ini.WriteSetting("Form", "Empty", "");
        // Spaces around a value are trimmed, an empty value comes back as stored rather than as
        // the default, and only an absent key yields the default.
        Assert.Equal("7", ini.ReadSetting("Form", "Trimmed", "x"));
        Assert.Equal("", ini.ReadSetting("Form", "Empty", "x"));
        Assert.Equal("x", ini.ReadSetting("Form", "Absent", "x"));
    }
}
