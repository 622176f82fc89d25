Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Text

''' <summary>INIファイル入出力クラス(本体)</summary>
''' <remarks></remarks>
Public NotInheritable Class IniFile

#Region "フィールド定義"

    Private m_strFilePath As String

#End Region

#Region "Windows APIの宣言"

    ''' <summary>INI ファイル 読込み</summary>
    ''' <param name="lpApplicationName">　[in]セクション名の指定</param>
    ''' <param name="lpKeyName">          [in]キー名の指定</param>
    ''' <param name="lpDefault">          [in]"取得できなかった時の値」指定</param>
    ''' <param name="lpReturnedString">   [out]取得した文字列を格納するバッファ</param>
    ''' <param name="nSize">              [in]取得する文字列のバイト数</param>
    ''' <param name="lpFileName">         [in]iniファイル名 絶対パスで指定</param>
    ''' <returns>取得できた時、値</returns>
    ''' <remarks></remarks>
    <DllImport("kernel32.dll", CharSet:=CharSet.Ansi)> _
    Private Shared Function GetPrivateProfileString(ByVal lpApplicationName As String, _
                                                    ByVal lpKeyName As String, _
                                                    ByVal lpDefault As String, _
                                                    ByVal lpReturnedString As StringBuilder, _
                                                    ByVal nSize As Integer, _
                                                    ByVal lpFileName As String) As Integer
    End Function

    ''' <summary>INI ファイル 書込み</summary>
    ''' <param name="lpApplicationName">　[in]セクション名の指定</param>
    ''' <param name="lpKeyName">          [in]キー名の指定</param>
    ''' <param name="lpString">           [in]書き込む文字列</param>
    ''' <param name="lpFileName">         [in]iniファイル名 絶対パスで指定</param>
    ''' <returns>成功時、値</returns>
    ''' <remarks></remarks>
    <DllImport("kernel32.dll", CharSet:=CharSet.Ansi)> _
    Private Shared Function WritePrivateProfileString(ByVal lpApplicationName As String, _
                                                      ByVal lpKeyName As String, _
                                                      ByVal lpString As String, _
                                                      ByVal lpFileName As String) As Integer
    End Function

#End Region

#Region "コンストラクタ"

    ''' <summary>コンストラクタ</summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal strFilePath As String)

        ' The path is passed to the profile API unchanged. A bare file name is looked up in the
        ' Windows directory, not the program folder.
        Me.m_strFilePath = strFilePath

    End Sub

    ''' <summary>コンストラクタ</summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' The default is the program folder plus the product name with ".ini".
        Me.m_strFilePath = Application.StartupPath _
        & "\" & Application.ProductName & ".ini"

    End Sub

#End Region


    ''' <summary>INI ファイル 読込み</summary>
    ''' <param name="section">　セクション名の指定</param>
    ''' <param name="key">    キー名の指定</param>
    ''' <param name="defStr"> "取得できなかった時の値」指定</param>
    ''' <returns>取得できた時、値</returns>
    ''' <remarks></remarks>
    Public Function ReadValue(ByVal section As String, _
                              ByVal key As String, _
                              ByVal defStr As String) As String

        ' Values longer than 255 characters come back truncated, since one of the 256 places holds
        ' the terminator.
        Dim retVal As New StringBuilder(256)
        ' The return count is ignored. The default is returned only when the section or key is
        ' absent, and an existing empty key yields "".
        IniFile.GetPrivateProfileString(section, key, defStr, retVal, 256, Me.m_strFilePath)

        Return retVal.ToString()

    End Function

    ''' <summary>INI ファイル 書込み</summary>
    ''' <param name="section">　セクション名の指定</param>
    ''' <param name="key">    キー名の指定</param>
    ''' <param name="value">  書き込む値</param>
    ''' <remarks></remarks>
    Public Sub WriteValue(ByVal section As String, ByVal key As String, ByVal value As String)

        ' The = test is also true for Nothing. An empty value keeps the key in the file with
        ' nothing after "=", so later reads get "" rather than the caller's default.
        If value = String.Empty Then
            ' キーと値を有効にせず、キーだけを作成する。
            IniFile.WritePrivateProfileString(section, key, String.Empty, Me.m_strFilePath)

        Else
            ' Leading and trailing blanks are never stored, so a later read can differ from the
            ' value passed in.
            value = value.Trim()
            ' The API is declared with ANSI strings, so text outside the system ANSI code page
            ' does not round-trip.
            IniFile.WritePrivateProfileString(section, key, value, Me.m_strFilePath)
        End If

    End Sub

End Class
