/*
 * Main window of a text and file encoder. Each of two setup groups picks an algorithm (Base64,
 * SubstitutionCodec or QuotedPrintableCodec), a source and a target by combo box index, and its
 * button runs EncodeFunction or DecodeFunction. Sources and targets are the two rich text panes or
 * a file, read and written through ReadFileBytes and WriteFileBytes. Text crosses between strings
 * and bytes with Encoding.Default throughout. The six combo box indexes and the window location
 * are saved on closing and restored on load, under an ini section named by the form's Name.
 */
using System;
using System.IO;
using System.Text;
using System.Windows.Forms;

public sealed class MainForm : System.Windows.Forms.Form
{
    #region "Переменные состояния"

    private System.ComponentModel.IContainer components;
    private System.Windows.Forms.MenuStrip menu1;
    private System.Windows.Forms.ToolStripMenuItem pkt1;
    private System.Windows.Forms.ToolStripMenuItem pkt1_sub1;
    private System.Windows.Forms.ToolStripMenuItem pkt2;
    private System.Windows.Forms.ToolStripMenuItem pkt2_sub3;
    private System.Windows.Forms.ToolStripMenuItem pkt2_sub2;
    private System.Windows.Forms.ToolStripMenuItem pkt2_sub1;
    private System.Windows.Forms.GroupBox encGroupBox;
    /// <summary>
    /// Both panes act as source and target for both directions: index 0 in any source or target box
    /// means this pane, 1 means decRichTextBox, 2 means a file.
    /// </summary>
    private System.Windows.Forms.RichTextBox encRichTextBox;
    private System.Windows.Forms.Button encButton;
    private System.Windows.Forms.GroupBox decGroupBox;
    private System.Windows.Forms.RichTextBox decRichTextBox;
    private System.Windows.Forms.Button decButton;
    private System.Windows.Forms.GroupBox setupGroupBox;
    /// <summary>
    /// EncodeFunction reads the index as 0 Base64, 1 reversibleCodec, 2 quotedPrintableCodec; any
    /// other index leaves the result empty.
    /// </summary>
    private System.Windows.Forms.ComboBox encAlgorithmComboBox;
    private System.Windows.Forms.ComboBox encSourceComboBox;
    private System.Windows.Forms.ComboBox encTargetComboBox;
    private System.Windows.Forms.Button encActionButton;
    private System.Windows.Forms.Label select1Label;
    private System.Windows.Forms.Label select2Label;
    private System.Windows.Forms.Label select4Label;
    private System.Windows.Forms.GroupBox decSetupGroupBox;
    private System.Windows.Forms.ComboBox decAlgorithmComboBox;
    private System.Windows.Forms.ComboBox decSourceComboBox;
    private System.Windows.Forms.ComboBox decTargetComboBox;
    private System.Windows.Forms.Button decActionButton;
    private System.Windows.Forms.Label select11Label;
    private System.Windows.Forms.Label select21Label;
    private System.Windows.Forms.Label select41Label;
    /// <summary>
    /// One instance of each codec serves both encoding and decoding for the life of the form.
    /// </summary>
    private SubstitutionCodec reversibleCodec = new SubstitutionCodec();
    private QuotedPrintableCodec quotedPrintableCodec = new QuotedPrintableCodec();

    #endregion

    public MainForm()
    {
        InitializeComponent();
    }

    /// <summary>
    /// Returns the whole file content, or null when the dialog yields an empty name or the file
    /// cannot be opened. An empty file gives a zero-length array, not null, so callers still take
    /// their byte path for it.
    /// </summary>
    private byte[] ReadFileBytes()
    {
        FileStream stream;
        string fileName = FileDialogHelper.ShowOpenFileDialog(StringLookup.Get(-1881082003), string.Empty, string.Empty, string.Empty);
        // Repaints the form after the dialog closes, before the read starts.
        this.Update();
        if (fileName == string.Empty)
        {
            return null;
        }
        try
        {
            stream = new FileStream(fileName, FileMode.Open, FileAccess.Read);
        }
        catch
        {
            string message = StringLookup.Get(-1881081992);
            MessageBox.Show(message, StringLookup.Get(-1881081897), MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
            return null;
        }
        BinaryReader reader = new BinaryReader(stream);
        byte[] buffer;
        try
        {
            buffer = new byte[(int)stream.Length];
            reader.Read(buffer, 0, (int)stream.Length);
        }
        finally
        {
            // Runs even when allocation or Read throws, so the handle is released; such an
            // exception still reaches the caller.
            stream.Close();
            reader.Close();
        }
        GC.Collect();
        return buffer;
    }

    /// <summary>
    /// Returns true only after a successful write; null data or an empty name from the dialog
    /// returns false without writing. A zero-length array still prompts and produces an empty file.
    /// Callers in this form ignore the result.
    /// </summary>
    private bool WriteFileBytes(byte[] data)
    {
        if (data == null)
        {
            return false;
        }
        FileStream stream;
        BinaryWriter writer;
        string fileName = FileDialogHelper.ShowSaveFileDialog(StringLookup.Get(-1881082079), string.Empty, string.Empty, string.Empty);
        this.Update();
        if (fileName == string.Empty)
        {
            return false;
        }
        try
        {
            // Create truncates an existing file; CreateNew is used when none exists and throws if
            // one appears meanwhile, which lands in the catch like any other open failure.
            if (File.Exists(fileName))
            {
                stream = new FileStream(fileName, FileMode.Create, FileAccess.Write);
            }
            else
            {
                stream = new FileStream(fileName, FileMode.CreateNew, FileAccess.Write);
            }
        }
        catch
        {
            string message = StringLookup.Get(-1881082068);
            MessageBox.Show(message, StringLookup.Get(-1881081897), MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
            return false;
        }
        writer = new BinaryWriter(stream);
        try
        {
            if (data != null)
            {
                writer.Write(data);
            }
        }
        catch
        {
            // The finally block still closes the stream before false is returned.
            MessageBox.Show(StringLookup.Get(-1881082068), StringLookup.Get(-1881081897), MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
            return false;
        }
        finally
        {
            stream.Close();
            writer.Close();
            GC.Collect();
        }
        return true;
    }

    /// <summary>
    /// Load handler: restores the location, then each combo box index, using a looked-up default
    /// when a key is absent. All six assignments share one try, so the first unparsable value or
    /// out-of-range index stops the rest, which stay unselected.
    /// </summary>
    private void LoadConfig(object sender, EventArgs e)
    {
        FormLayoutStore formSettings = new FormLayoutStore();
        IniFile ini = new IniFile();
        formSettings.RestoreLocation(this);
        try
        {
            encAlgorithmComboBox.SelectedIndex = int.Parse(ini.ReadSetting(this.Name, StringLookup.Get(-1881082085), StringLookup.Get(-1881083801)));
            encSourceComboBox.SelectedIndex = int.Parse(ini.ReadSetting(this.Name, StringLookup.Get(-1881082647), StringLookup.Get(-1881083801)));
            // This box and decSourceComboBox fall back to a different default string than the
            // other four.
            encTargetComboBox.SelectedIndex = int.Parse(ini.ReadSetting(this.Name, StringLookup.Get(-1881082633), StringLookup.Get(-1881083793)));
            decAlgorithmComboBox.SelectedIndex = int.Parse(ini.ReadSetting(this.Name, StringLookup.Get(-1881082683), StringLookup.Get(-1881083801)));
            decSourceComboBox.SelectedIndex = int.Parse(ini.ReadSetting(this.Name, StringLookup.Get(-1881082669), StringLookup.Get(-1881083793)));
            decTargetComboBox.SelectedIndex = int.Parse(ini.ReadSetting(this.Name, StringLookup.Get(-1881082719), StringLookup.Get(-1881083801)));
        }
        catch
        {
        }
    }

    /// <summary>
    /// Mirror of LoadConfig writing the same six keys as decimal indexes; -1, when nothing is
    /// selected, reloads as no selection.
    /// </summary>
    private void SaveConfig(object sender, FormClosingEventArgs e)
    {
        FormLayoutStore formSettings = new FormLayoutStore();
        IniFile ini = new IniFile();
        formSettings.SaveLocation(this);
        ini.WriteSetting(this.Name, StringLookup.Get(-1881082085), encAlgorithmComboBox.SelectedIndex.ToString());
        ini.WriteSetting(this.Name, StringLookup.Get(-1881082647), encSourceComboBox.SelectedIndex.ToString());
        ini.WriteSetting(this.Name, StringLookup.Get(-1881082633), encTargetComboBox.SelectedIndex.ToString());
        ini.WriteSetting(this.Name, StringLookup.Get(-1881082683), decAlgorithmComboBox.SelectedIndex.ToString());
        ini.WriteSetting(this.Name, StringLookup.Get(-1881082669), decSourceComboBox.SelectedIndex.ToString());
        ini.WriteSetting(this.Name, StringLookup.Get(-1881082719), decTargetComboBox.SelectedIndex.ToString());
    }

    private void CloseApp(object sender, EventArgs e)
    {
        // Close raises FormClosing, so SaveConfig runs before the window goes.
        Close();
    }

    /// <summary>
    /// Opens a file beside the executable through the shell, or shows one message when that file
    /// does not exist.
    /// </summary>
    private void ReadMeFile(object sender, EventArgs e)
    {
        string fileName = Application.StartupPath + StringLookup.Get(-1881082705);
        if (File.Exists(fileName))
        {
            System.Diagnostics.Process.Start(fileName);
            return;
        }
        string message = StringLookup.Get(-1881082751);
        MessageBox.Show(message, StringLookup.Get(-1881081897), MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
    }

    /// <summary>
    /// Starts the same looked-up target used as the about box link; any failure is swallowed and
    /// the window stays open.
    /// </summary>
    private void OpenLibrary(object sender, EventArgs e)
    {
        try
        {
            System.Diagnostics.Process.Start(StringLookup.Get(-1881083246));
        }
        catch
        {
        }
    }

    /// <summary>
    /// Joins version, release, two fixed parts and the footer with one looked-up separator (doubled
    /// after the release) and shows the result modally in an AboutDialog owned by this form.
    /// </summary>
    private void CodersInfo(object sender, EventArgs e)
    {
        string message = string.Empty;
        message = message + StringLookup.Get(-1881082760) + AppInfo.VersionText;
        message += StringLookup.Get(-1881083108);
        message = message + StringLookup.Get(-1881082803) + AppInfo.ReleaseText;
        message += StringLookup.Get(-1881083108);
        message += StringLookup.Get(-1881083108);
        message += StringLookup.Get(-1881082846);
        message += StringLookup.Get(-1881083108);
        message += StringLookup.Get(-1881082853);
        message += StringLookup.Get(-1881083108);
        message += AppInfo.FooterText;
        AboutDialog dialog = new AboutDialog();
        dialog.SetTitle(AppInfo.ProductTitle);
        dialog.SetIcon(DialogIconKind.Information);
        dialog.SetMessage(message);
        dialog.SetLink(StringLookup.Get(-1881083246));
        dialog.ShowDialog(this);
    }

    private void EncodeFunction(object sender, EventArgs e)
    {
        string text = string.Empty;
        string result = string.Empty;
        byte[] data = null;
        Cursor.Current = Cursors.WaitCursor;
        // A source index outside 0 to 2 leaves text empty and data null, so an empty string gets
        // encoded.
        switch (encSourceComboBox.SelectedIndex)
        {
            case 0:
                text = encRichTextBox.Text;
                break;
            case 1:
                text = decRichTextBox.Text;
                break;
            case 2:
                data = ReadFileBytes();
                // Cancel or open failure ends the handler here with the cursor reset and no target
                // touched.
                if (data == null)
                {
                    Cursor.Current = Cursors.Default;
                    return;
                }
                break;
        }
        if (data == null)
        {
            switch (encAlgorithmComboBox.SelectedIndex)
            {
                case 0:
                    // Example: "Hello World" is 11 bytes, which Base64 turns into 16 characters,
                    // "SGVsbG8gV29ybGQ=", with one padding sign.
                    byte[] textBytes = Encoding.Default.GetBytes(text);
                    result = Convert.ToBase64String(textBytes);
                    break;
                case 1:
                    result = reversibleCodec.EncodeString(text, Encoding.Default);
                    break;
                case 2:
                    result = quotedPrintableCodec.EncodeString(text, Encoding.Default);
                    break;
            }
        }
        else
        {
            switch (encAlgorithmComboBox.SelectedIndex)
            {
                case 0:
                    result = Convert.ToBase64String(data);
                    break;
                case 1:
                    result = reversibleCodec.Encode(data);
                    break;
                case 2:
                    result = quotedPrintableCodec.Encode(data);
                    break;
            }
        }
        switch (encTargetComboBox.SelectedIndex)
        {
            case 0:
                encRichTextBox.Text = result;
                break;
            case 1:
                decRichTextBox.Text = result;
                break;
            case 2:
                // The code string goes back to bytes with Encoding.Default before the save dialog.
                byte[] resultBytes = Encoding.Default.GetBytes(result);
                WriteFileBytes(resultBytes);
                break;
        }
        Cursor.Current = Cursors.Default;
    }

    /// <summary>
    /// Reverse of EncodeFunction: the source is taken as text (a file through Encoding.Default),
    /// decoded to bytes, and the bytes go to a pane as Encoding.Default text or to a file
    /// unchanged.
    /// </summary>
    private void DecodeFunction(object sender, EventArgs e)
    {
        string text = string.Empty;
        byte[] data = null;
        // Starts empty so every target gets a non-null value even when no algorithm index matches.
        byte[] result = new byte[0];
        Cursor.Current = Cursors.WaitCursor;
        switch (decSourceComboBox.SelectedIndex)
        {
            case 0:
                text = encRichTextBox.Text;
                break;
            case 1:
                text = decRichTextBox.Text;
                break;
            case 2:
                data = ReadFileBytes();
                if (data == null)
                {
                    Cursor.Current = Cursors.Default;
                    return;
                }
                break;
        }
        try
        {
            // Set through out by the two codecs; Base64 signals bad input by throwing instead.
            bool invalid = false;
            if (data == null)
            {
                switch (decAlgorithmComboBox.SelectedIndex)
                {
                    case 0:
                        result = Convert.FromBase64String(text);
                        break;
                    case 1:
                        result = reversibleCodec.Decode(text, out invalid);
                        break;
                    case 2:
                        result = quotedPrintableCodec.Decode(text, out invalid);
                        break;
                }
            }
            else
            {
                string fileText = Encoding.Default.GetString(data);
                switch (decAlgorithmComboBox.SelectedIndex)
                {
                    case 0:
                        result = Convert.FromBase64String(fileText);
                        break;
                    case 1:
                        result = reversibleCodec.Decode(fileText, out invalid);
                        break;
                    case 2:
                        result = quotedPrintableCodec.Decode(fileText, out invalid);
                        break;
                }
            }
            // A flagged decode only warns; whatever the codec returned is still delivered below.
            if (invalid)
            {
                string warning = StringLookup.Get(-1881082414);
                MessageBox.Show(warning, StringLookup.Get(-1881081897), MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
            }
        }
        catch
        {
            // Any exception empties the result, so after the message the target receives empty
            // text or an empty file.
            result = new byte[0];
            string error = StringLookup.Get(-1881082507);
            MessageBox.Show(error, StringLookup.Get(-1881081897), MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
        }
        switch (decTargetComboBox.SelectedIndex)
        {
            case 0:
                encRichTextBox.Text = Encoding.Default.GetString(result);
                break;
            case 1:
                decRichTextBox.Text = Encoding.Default.GetString(result);
                break;
            case 2:
                WriteFileBytes(result);
                break;
        }
        Cursor.Current = Cursors.Default;
    }

    private void ClearEncAreaFunc(object sender, EventArgs e)
    {
        encRichTextBox.Clear();
    }

    private void ClearDecAreaFunc(object sender, EventArgs e)
    {
        decRichTextBox.Clear();
    }

    /// <summary>
    /// Освободить все используемые ресурсы.
    /// </summary>
    /// <param name="disposing">истинно, если управляемый ресурс должен быть удален; иначе ложно.</param>
    protected override void Dispose(bool disposing)
    {
        if (disposing && (components != null))
        {
            components.Dispose();
        }
        base.Dispose(disposing);
    }

    #region "Код, автоматически созданный конструктором форм Windows"

    /// <summary>
    /// Обязательный метод для поддержки конструктора - не изменяйте
    /// содержимое данного метода при помощи редактора кода.
    /// </summary>
    private void InitializeComponent()
    {
        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MainForm));
        this.menu1 = new System.Windows.Forms.MenuStrip();
        this.pkt1 = new System.Windows.Forms.ToolStripMenuItem();
        this.pkt1_sub1 = new System.Windows.Forms.ToolStripMenuItem();
        this.pkt2 = new System.Windows.Forms.ToolStripMenuItem();
        this.pkt2_sub1 = new System.Windows.Forms.ToolStripMenuItem();
        this.pkt2_sub2 = new System.Windows.Forms.ToolStripMenuItem();
        this.pkt2_sub3 = new System.Windows.Forms.ToolStripMenuItem();
        this.encGroupBox = new System.Windows.Forms.GroupBox();
        this.encRichTextBox = new System.Windows.Forms.RichTextBox();
        this.encButton = new System.Windows.Forms.Button();
        this.decGroupBox = new System.Windows.Forms.GroupBox();
        this.decRichTextBox = new System.Windows.Forms.RichTextBox();
        this.decButton = new System.Windows.Forms.Button();
        this.setupGroupBox = new System.Windows.Forms.GroupBox();
        this.encAlgorithmComboBox = new System.Windows.Forms.ComboBox();
        this.encSourceComboBox = new System.Windows.Forms.ComboBox();
        this.encTargetComboBox = new System.Windows.Forms.ComboBox();
        this.encActionButton = new System.Windows.Forms.Button();
        this.select1Label = new System.Windows.Forms.Label();
        this.select2Label = new System.Windows.Forms.Label();
        this.select4Label = new System.Windows.Forms.Label();
        this.decSetupGroupBox = new System.Windows.Forms.GroupBox();
        this.decAlgorithmComboBox = new System.Windows.Forms.ComboBox();
        this.decSourceComboBox = new System.Windows.Forms.ComboBox();
        this.decTargetComboBox = new System.Windows.Forms.ComboBox();
        this.decActionButton = new System.Windows.Forms.Button();
        this.select11Label = new System.Windows.Forms.Label();
        this.select21Label = new System.Windows.Forms.Label();
        this.select41Label = new System.Windows.Forms.Label();
        this.menu1.SuspendLayout();
        this.encGroupBox.SuspendLayout();
        this.decGroupBox.SuspendLayout();
        this.setupGroupBox.SuspendLayout();
        this.decSetupGroupBox.SuspendLayout();
        this.SuspendLayout();
        // 
        // menu1
        // 
        this.menu1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
        this.pkt1,
        this.pkt2});
        this.menu1.Location = new System.Drawing.Point(0, 0);
        this.menu1.Name = "menu1";
        this.menu1.Size = new System.Drawing.Size(744, 26);
        this.menu1.TabIndex = 0;
        this.menu1.Text = "menu1";
        // 
        // pkt1
        // 
        this.pkt1.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
        this.pkt1_sub1});
        this.pkt1.Name = "pkt1";
        this.pkt1.Size = new System.Drawing.Size(85, 22);
        this.pkt1.Text = "Файл";
        // 
        // pkt1_sub1
        // 
        this.pkt1_sub1.Name = "pkt1_sub1";
        this.pkt1_sub1.Size = new System.Drawing.Size(118, 22);
        this.pkt1_sub1.Text = "Выход";
        this.pkt1_sub1.Click += new System.EventHandler(this.CloseApp);
        // 
        // pkt2
        // 
        this.pkt2.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
        this.pkt2_sub1,
        this.pkt2_sub2,
        this.pkt2_sub3});
        this.pkt2.Name = "pkt2";
        this.pkt2.Size = new System.Drawing.Size(75, 22);
        this.pkt2.Text = "Сервис";
        // 
        // pkt2_sub1
        // 
        this.pkt2_sub1.Name = "pkt2_sub1";
        this.pkt2_sub1.Size = new System.Drawing.Size(178, 22);
        this.pkt2_sub1.Text = "Инструкция";
        this.pkt2_sub1.Click += new System.EventHandler(this.ReadMeFile);
        // 
        // pkt2_sub2
        // 
        this.pkt2_sub2.Name = "pkt2_sub2";
        this.pkt2_sub2.Size = new System.Drawing.Size(178, 22);
        this.pkt2_sub2.Text = "библиотека";
        this.pkt2_sub2.Click += new System.EventHandler(this.OpenLibrary);
        // 
        // pkt2_sub3
        // 
        this.pkt2_sub3.Name = "pkt2_sub3";
        this.pkt2_sub3.Size = new System.Drawing.Size(178, 22);
        this.pkt2_sub3.Text = "О авторах";
        this.pkt2_sub3.Click += new System.EventHandler(this.CodersInfo);
        // 
        // encGroupBox
        // 
        this.encGroupBox.Controls.Add(this.encRichTextBox);
        this.encGroupBox.Controls.Add(this.encButton);
        this.encGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.encGroupBox.Location = new System.Drawing.Point(230, 35);
        this.encGroupBox.Name = "encGroupBox";
        this.encGroupBox.Size = new System.Drawing.Size(500, 235);
        this.encGroupBox.TabIndex = 2;
        this.encGroupBox.TabStop = false;
        this.encGroupBox.Text = "Буфера";
        // 
        // encRichTextBox
        // 
        this.encRichTextBox.AcceptsTab = true;
        this.encRichTextBox.DetectUrls = false;
        this.encRichTextBox.Location = new System.Drawing.Point(15, 25);
        this.encRichTextBox.Name = "encRichTextBox";
        this.encRichTextBox.Size = new System.Drawing.Size(470, 165);
        this.encRichTextBox.TabIndex = 0;
        this.encRichTextBox.Text = "";
        // 
        // encButton
        // 
        this.encButton.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.encButton.Location = new System.Drawing.Point(405, 200);
        this.encButton.Name = "encButton";
        this.encButton.Size = new System.Drawing.Size(80, 21);
        this.encButton.TabIndex = 1;
        this.encButton.Text = "Очистить";
        this.encButton.Click += new System.EventHandler(this.ClearEncAreaFunc);
        // 
        // decGroupBox
        // 
        this.decGroupBox.Controls.Add(this.decRichTextBox);
        this.decGroupBox.Controls.Add(this.decButton);
        this.decGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.decGroupBox.Location = new System.Drawing.Point(230, 289);
        this.decGroupBox.Name = "decGroupBox";
        this.decGroupBox.Size = new System.Drawing.Size(500, 235);
        this.decGroupBox.TabIndex = 4;
        this.decGroupBox.TabStop = false;
        this.decGroupBox.Text = "Окна";
        // 
        // decRichTextBox
        // 
        this.decRichTextBox.AcceptsTab = true;
        this.decRichTextBox.DetectUrls = false;
        this.decRichTextBox.Location = new System.Drawing.Point(15, 25);
        this.decRichTextBox.Name = "decRichTextBox";
        this.decRichTextBox.Size = new System.Drawing.Size(470, 165);
        this.decRichTextBox.TabIndex = 0;
        this.decRichTextBox.Text = "";
        // 
        // decButton
        // 
        this.decButton.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.decButton.Location = new System.Drawing.Point(405, 200);
        this.decButton.Name = "decButton";
        this.decButton.Size = new System.Drawing.Size(80, 21);
        this.decButton.TabIndex = 1;
        this.decButton.Text = "Очистить";
        this.decButton.Click += new System.EventHandler(this.ClearDecAreaFunc);
        // 
        // setupGroupBox
        // 
        this.setupGroupBox.Controls.Add(this.encAlgorithmComboBox);
        this.setupGroupBox.Controls.Add(this.encSourceComboBox);
        this.setupGroupBox.Controls.Add(this.encTargetComboBox);
        this.setupGroupBox.Controls.Add(this.encActionButton);
        this.setupGroupBox.Controls.Add(this.select1Label);
        this.setupGroupBox.Controls.Add(this.select2Label);
        this.setupGroupBox.Controls.Add(this.select4Label);
        this.setupGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.setupGroupBox.Location = new System.Drawing.Point(15, 35);
        this.setupGroupBox.Name = "setupGroupBox";
        this.setupGroupBox.Size = new System.Drawing.Size(200, 235);
        this.setupGroupBox.TabIndex = 1;
        this.setupGroupBox.TabStop = false;
        this.setupGroupBox.Text = "Шифровать";
        // 
        // encAlgorithmComboBox
        // 
        this.encAlgorithmComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.encAlgorithmComboBox.Items.AddRange(new object[] {
        "буфера",
        "вкладки",
        "файла"});
        this.encAlgorithmComboBox.Location = new System.Drawing.Point(65, 25);
        this.encAlgorithmComboBox.Name = "encAlgorithmComboBox";
        this.encAlgorithmComboBox.Size = new System.Drawing.Size(120, 20);
        this.encAlgorithmComboBox.TabIndex = 1;
        // 
        // encSourceComboBox
        // 
        this.encSourceComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.encSourceComboBox.Items.AddRange(new object[] {
        "Буфера",
        "Окна",
        "Файла"});
        this.encSourceComboBox.Location = new System.Drawing.Point(65, 52);
        this.encSourceComboBox.Name = "encSourceComboBox";
        this.encSourceComboBox.Size = new System.Drawing.Size(120, 20);
        this.encSourceComboBox.TabIndex = 3;
        // 
        // encTargetComboBox
        // 
        this.encTargetComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.encTargetComboBox.Items.AddRange(new object[] {
        "Буфера",
        "Окна",
        "Файла"});
        this.encTargetComboBox.Location = new System.Drawing.Point(65, 79);
        this.encTargetComboBox.Name = "encTargetComboBox";
        this.encTargetComboBox.Size = new System.Drawing.Size(120, 20);
        this.encTargetComboBox.TabIndex = 5;
        // 
        // encActionButton
        // 
        this.encActionButton.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.encActionButton.Location = new System.Drawing.Point(15, 140);
        this.encActionButton.Name = "encActionButton";
        this.encActionButton.Size = new System.Drawing.Size(170, 50);
        this.encActionButton.TabIndex = 6;
        this.encActionButton.Text = "Шифровать";
        this.encActionButton.Click += new System.EventHandler(this.EncodeFunction);
        // 
        // select1Label
        // 
        this.select1Label.Location = new System.Drawing.Point(15, 25);
        this.select1Label.Name = "select1Label";
        this.select1Label.Size = new System.Drawing.Size(50, 20);
        this.select1Label.TabIndex = 0;
        this.select1Label.Text = "Источник";
        this.select1Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        // 
        // select2Label
        // 
        this.select2Label.Location = new System.Drawing.Point(15, 52);
        this.select2Label.Name = "select2Label";
        this.select2Label.Size = new System.Drawing.Size(50, 20);
        this.select2Label.TabIndex = 2;
        this.select2Label.Text = "Вывод";
        this.select2Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        // 
        // select4Label
        // 
        this.select4Label.Location = new System.Drawing.Point(15, 79);
        this.select4Label.Name = "select4Label";
        this.select4Label.Size = new System.Drawing.Size(50, 20);
        this.select4Label.TabIndex = 4;
        this.select4Label.Text = "Целевое";
        this.select4Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        // 
        // decSetupGroupBox
        // 
        this.decSetupGroupBox.Controls.Add(this.decAlgorithmComboBox);
        this.decSetupGroupBox.Controls.Add(this.decSourceComboBox);
        this.decSetupGroupBox.Controls.Add(this.decTargetComboBox);
        this.decSetupGroupBox.Controls.Add(this.decActionButton);
        this.decSetupGroupBox.Controls.Add(this.select11Label);
        this.decSetupGroupBox.Controls.Add(this.select21Label);
        this.decSetupGroupBox.Controls.Add(this.select41Label);
        this.decSetupGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.decSetupGroupBox.Location = new System.Drawing.Point(15, 289);
        this.decSetupGroupBox.Name = "decSetupGroupBox";
        this.decSetupGroupBox.Size = new System.Drawing.Size(200, 235);
        this.decSetupGroupBox.TabIndex = 3;
        this.decSetupGroupBox.TabStop = false;
        this.decSetupGroupBox.Text = "Дешифровать";
        // 
        // decAlgorithmComboBox
        // 
        this.decAlgorithmComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.decAlgorithmComboBox.Items.AddRange(new object[] {
        "буфера",
        "вкладки",
        "файла"});
        this.decAlgorithmComboBox.Location = new System.Drawing.Point(65, 25);
        this.decAlgorithmComboBox.Name = "decAlgorithmComboBox";
        this.decAlgorithmComboBox.Size = new System.Drawing.Size(120, 20);
        this.decAlgorithmComboBox.TabIndex = 1;
        // 
        // decSourceComboBox
        // 
        this.decSourceComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.decSourceComboBox.Items.AddRange(new object[] {
        "Буфера",
        "Окна",
        "Файла"});
        this.decSourceComboBox.Location = new System.Drawing.Point(65, 52);
        this.decSourceComboBox.Name = "decSourceComboBox";
        this.decSourceComboBox.Size = new System.Drawing.Size(120, 20);
        this.decSourceComboBox.TabIndex = 3;
        // 
        // decTargetComboBox
        // 
        this.decTargetComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.decTargetComboBox.Items.AddRange(new object[] {
        "Буфера",
        "Окна",
        "Файла"});
        this.decTargetComboBox.Location = new System.Drawing.Point(65, 79);
        this.decTargetComboBox.Name = "decTargetComboBox";
        this.decTargetComboBox.Size = new System.Drawing.Size(120, 20);
        this.decTargetComboBox.TabIndex = 5;
        // 
        // decActionButton
        // 
        this.decActionButton.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.decActionButton.Location = new System.Drawing.Point(15, 140);
        this.decActionButton.Name = "decActionButton";
        this.decActionButton.Size = new System.Drawing.Size(170, 50);
        this.decActionButton.TabIndex = 6;
        this.decActionButton.Text = "Дешифровать";
        this.decActionButton.Click += new System.EventHandler(this.DecodeFunction);
        // 
        // select11Label
        // 
        this.select11Label.Location = new System.Drawing.Point(15, 25);
        this.select11Label.Name = "select11Label";
        this.select11Label.Size = new System.Drawing.Size(50, 20);
        this.select11Label.TabIndex = 0;
        this.select11Label.Text = "Источник";
        this.select11Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        // 
        // select21Label
        // 
        this.select21Label.Location = new System.Drawing.Point(15, 52);
        this.select21Label.Name = "select21Label";
        this.select21Label.Size = new System.Drawing.Size(50, 20);
        this.select21Label.TabIndex = 2;
        this.select21Label.Text = "Вывод";
        this.select21Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        // 
        // select41Label
        // 
        this.select41Label.Location = new System.Drawing.Point(15, 79);
        this.select41Label.Name = "select41Label";
        this.select41Label.Size = new System.Drawing.Size(50, 20);
        this.select41Label.TabIndex = 4;
        this.select41Label.Text = "Целевое";
        this.select41Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        // 
        // MainForm
        // 
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
        this.ClientSize = new System.Drawing.Size(744, 538);
        this.Controls.Add(this.decGroupBox);
        this.Controls.Add(this.encGroupBox);
        this.Controls.Add(this.setupGroupBox);
        this.Controls.Add(this.decSetupGroupBox);
        this.Controls.Add(this.menu1);
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
        this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
        this.MainMenuStrip = this.menu1;
        this.MaximizeBox = false;
        this.Name = "DsaEncDec_SE_CS";
        this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
        this.Text = "dsa 2.2.0.17006";
        this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.SaveConfig);
        this.Load += new System.EventHandler(this.LoadConfig);
        this.menu1.ResumeLayout(false);
        this.menu1.PerformLayout();
        this.encGroupBox.ResumeLayout(false);
        this.decGroupBox.ResumeLayout(false);
        this.setupGroupBox.ResumeLayout(false);
        this.decSetupGroupBox.ResumeLayout(false);
        this.ResumeLayout(false);
        this.PerformLayout();

    }

    #endregion
}
