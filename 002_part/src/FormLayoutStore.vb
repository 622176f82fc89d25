''' <summary>フォームの位置・サイズ・状態をINIファイルに記録するクラス</summary>
''' <remarks></remarks>
Public NotInheritable Class FormLayoutStore

#Region "フィールド定義"


    ''' <summary>
    ''' Both constructors replace this instance, so the path used for reading and writing is always
    ''' the one the constructor chose.
    ''' </summary>
    Private m_iniFile As IniFile = New IniFile()

#End Region

#Region "コンストラクタ"

    ''' <summary>コンストラクタ</summary>
    ''' <param name="iniFileCompletePath">ファイルパス</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal iniFileCompletePath As String)

        m_iniFile = New IniFile(iniFileCompletePath)

    End Sub

    ''' <summary>コンストラクタ</summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' Builds the same StartupPath\ProductName.ini path as IniFile's parameterless constructor,
        ' so both name one file.
        m_iniFile = New IniFile _
            (System.Windows.Forms.Application.StartupPath _
            & "\" & System.Windows.Forms.Application.ProductName & ".ini")

    End Sub

#End Region


    ''' <summary>フォームの位置を記録する</summary>
    ''' <param name="form">記録するフォーム</param>
    ''' <remarks></remarks>
    Public Sub SaveLocation(ByVal form As System.Windows.Forms.Form)

        ' Only a Normal window is saved, so maximized or minimized bounds never overwrite the last
        ' restored position. Entries go in a section named by form.Name, so forms that share a
        ' Name share values.
        If form.WindowState = System.Windows.Forms.FormWindowState.Normal Then

            m_iniFile.WriteValue(form.Name, "Left", form.Left.ToString())
            m_iniFile.WriteValue(form.Name, "Top", form.Top.ToString())

        End If

    End Sub

    ''' <summary>フォームの位置を再生する</summary>
    ''' <param name="form">再生するフォーム</param>
    ''' <remarks></remarks>
    Public Sub RestoreLocation(ByVal form As System.Windows.Forms.Form)

        Dim strLeft As String
        Dim strTop As String

        ' The form's current value is the default, so a missing key leaves that coordinate
        ' unchanged.
        strLeft = m_iniFile.ReadValue(form.Name, "Left", form.Left.ToString())
        strTop = m_iniFile.ReadValue(form.Name, "Top", form.Top.ToString())

        ' A value that is not an integer throws and is ignored; if Left parses but Top fails, the
        ' new Left stays applied.
        Try
            form.Left = Integer.Parse(strLeft)
            form.Top = Integer.Parse(strTop)
        Catch
        End Try

    End Sub

    ''' <summary>フォームのサイズを記録する</summary>
    ''' <param name="form">記録するフォーム</param>
    ''' <remarks></remarks>
    Public Sub SaveSize(ByVal form As System.Windows.Forms.Form)

        ' Same Normal-only rule as SaveLocation; for example, a maximized form keeps its earlier
        ' Width and Height in the file.
        If form.WindowState = System.Windows.Forms.FormWindowState.Normal Then

            m_iniFile.WriteValue(form.Name, "Width", form.Width.ToString())
            m_iniFile.WriteValue(form.Name, "Height", form.Height.ToString())

        End If

    End Sub

    ''' <summary>フォームのサイズを再生する</summary>
    ''' <param name="form">再生するフォーム</param>
    ''' <remarks></remarks>
    Public Sub RestoreSize(ByVal form As System.Windows.Forms.Form)

        Dim strWidth As String
        Dim strHeight As String

        ' Defaults to the current size, so a missing file or key keeps the form's present size.
        strWidth = m_iniFile.ReadValue(form.Name, "Width", form.Width.ToString())
        strHeight = m_iniFile.ReadValue(form.Name, "Height", form.Height.ToString())

        Try
            form.Width = Integer.Parse(strWidth)
            form.Height = Integer.Parse(strHeight)
        Catch
        End Try

    End Sub

    ''' <summary>フォームの状態を記録する</summary>
    ''' <param name="form">記録するフォーム</param>
    ''' <remarks></remarks>
    Public Sub SaveWindowState(ByVal form As System.Windows.Forms.Form)

        ' Stored as the enum name, such as Normal, Maximized or Minimized, which
        ' RestoreWindowState compares as text.
        m_iniFile.WriteValue(form.Name, "WindowState", form.WindowState.ToString())

    End Sub

    ''' <summary>フォームの状態を再生する</summary>
    ''' <param name="form">再生するフォーム</param>
    ''' <remarks></remarks>
    Public Sub RestoreWindowState(ByVal form As System.Windows.Forms.Form)

        Dim readStr As String

        ' With no entry the default text is Normal.
        readStr = m_iniFile.ReadValue(form.Name, "WindowState", System.Windows.Forms.FormWindowState.Normal.ToString())

        ' Only Maximized is restored; Minimized or any unknown text becomes Normal, so a form
        ' never reopens minimized.
        If readStr = System.Windows.Forms.FormWindowState.Maximized.ToString() Then
            form.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Else
            form.WindowState = System.Windows.Forms.FormWindowState.Normal
        End If

    End Sub

End Class
