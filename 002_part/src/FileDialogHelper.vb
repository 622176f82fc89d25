' Shows the standard Windows Forms open, multi-select open and save dialogs with one call each and
' returns the chosen path or paths. Each overload without an owner passes Nothing to its
' owner-taking twin. That twin sets only the arguments that are not empty, uses the
' DSAFtpRes.FileDialogUtil_ShowOpenFileDialog_01 filter when none is given, shows the dialog
' modally and reads the result only on OK. The class keeps no state, so calls are independent and
' may come in any order. Only the multi-select method catches exceptions from showing the dialog;
' the other two let them reach the caller.
Option Explicit On
Option Strict On

Imports System.Windows.Forms

''' <summary>
''' ファイルダイアログクラス
''' </summary>
''' <remarks></remarks>
Public NotInheritable Class FileDialogHelper

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' ファイル選択ダイアログを表示する（単一）
    ''' </summary>
    ''' <param name="menuTitle">タイトル</param>
    ''' <param name="initialDirectory">初期ディレクトリ</param>
    ''' <param name="fileName">ファイル名</param>
    ''' <param name="filter">フィルタ</param>
    ''' <returns>選択されたファイル名（エラーON時、String.empty）</returns>
    ''' <remarks></remarks>
    Public Shared Function ShowOpenFileDialog(ByVal menuTitle As String, _
                                              ByVal initialDirectory As String, _
                                              ByVal fileName As String, _
                                              ByVal filter As String) _
                                              As String
        ' Passing Nothing as owner makes the other overload call the parameterless ShowDialog.
        Return ShowOpenFileDialog(Nothing, menuTitle, initialDirectory, fileName, filter)
    End Function
    ''' <summary>
    ''' ファイル選択ダイアログを表示する（単一）
    ''' </summary>
    ''' <param name="owner">親ウィンドウ（null時はtopmostに表示される）</param>
    ''' <param name="menuTitle">タイトル</param>
    ''' <param name="initialDirectory">初期ディレクトリ</param>
    ''' <param name="fileName">ファイル名</param>
    ''' <param name="filter">フィルタ</param>
    ''' <returns>選択されたファイル名（エラーON時、String.empty）</returns>
    ''' <remarks></remarks>
    Public Shared Function ShowOpenFileDialog(ByVal owner As IWin32Window, _
                                              ByVal menuTitle As String, _
                                              ByVal initialDirectory As String, _
                                              ByVal fileName As String, _
                                              ByVal filter As String) _
                                              As String

        ' Stays String.Empty unless the user confirms with OK, so Cancel or closing the dialog
        ' returns an empty string rather than Nothing.
        Dim retStr As String = String.Empty

        Dim ofDialog As New OpenFileDialog

        ' VB's string comparison treats Nothing as equal to String.Empty, so a Nothing argument is
        ' skipped like an empty one and the dialog keeps its own default.
        If menuTitle <> String.Empty Then
            ofDialog.Title = menuTitle
        End If
        If initialDirectory <> String.Empty Then
            ofDialog.InitialDirectory = initialDirectory
        End If
        If fileName <> String.Empty Then
            ofDialog.FileName = fileName
        End If
        ' A filter is always set: the caller's if it is not empty, otherwise the shared resource
        ' filter, the same fallback the other two methods use.
        If filter <> String.Empty Then
            ofDialog.Filter = filter
        Else
            ofDialog.Filter = DSAFtpRes.FileDialogUtil_ShowOpenFileDialog_01
        End If

        ' ファイル選択ダイアログを表示
        Dim result As DialogResult
        ' Both branches block until the dialog closes; only the owner window differs.
        If owner IsNot Nothing Then
            result = ofDialog.ShowDialog(owner)
        Else
            result = ofDialog.ShowDialog()
        End If

        ' Only OK counts as a selection; any other DialogResult leaves the empty default.
        If result = DialogResult.OK Then
            retStr = ofDialog.FileName
        End If

        Return retStr

    End Function

    ''' <summary>
    ''' ファイル選択ダイアログを表示する（複数）
    ''' </summary>
    ''' <param name="menuTitle">タイトル</param>
    ''' <param name="initialDirectory">初期ディレクトリ</param>
    ''' <param name="filter">フィルタ</param>
    ''' <returns>選択された複数ファイル名（エラーON時、Nothing）</returns>
    ''' <remarks></remarks>
    Public Shared Function ShowOpenFilesDialog(ByVal menuTitle As String, _
                                               ByVal initialDirectory As String, _
                                               ByVal filter As String) _
                                               As String()
        ' Passes a Nothing owner; the result is Nothing when nothing is chosen, not an empty
        ' array.
        Return ShowOpenFilesDialog(Nothing, menuTitle, initialDirectory, filter)
    End Function
    ''' <summary>
    ''' ファイル選択ダイアログを表示する
    ''' </summary>
    ''' <param name="owner">親ウィンドウ（null時はtopmostに表示される）</param>
    ''' <param name="menuTitle">タイトル</param>
    ''' <param name="initialDirectory">初期ディレクトリ</param>
    ''' <param name="filter">フィルタ</param>
    ''' <returns>選択されたファイル名（エラーON時、Nothing）</returns>
    ''' <remarks></remarks>
    Public Shared Function ShowOpenFilesDialog(ByVal owner As IWin32Window, _
                                               ByVal menuTitle As String, _
                                               ByVal initialDirectory As String, _
                                               ByVal filter As String) _
                                               As String()
        ' Nothing means no selection or a failure while showing the dialog, so callers must test
        ' for Nothing before reading Length.
        Dim retStr() As String = Nothing

        ' ファイル選択ダイアログを生成する
        Dim ofDialog As New OpenFileDialog

        'タイトル
        If menuTitle <> String.Empty Then
            ofDialog.Title = menuTitle
        End If
        '初期ディレクトリ
        If initialDirectory <> String.Empty Then
            ofDialog.InitialDirectory = initialDirectory
        End If
        'フィルタ
        If filter <> String.Empty Then
            ofDialog.Filter = filter
        Else
            ofDialog.Filter = DSAFtpRes.FileDialogUtil_ShowOpenFileDialog_01
        End If
        ' Multiselect makes FileNames hold every selected path, while FileName alone would give
        ' only the first.
        ofDialog.Multiselect = True

        ' Only showing the dialog and reading its result are guarded; the property assignments
        ' above, such as an invalid filter pattern, still throw to the caller.
        Try
            ' ファイル選択ダイアログを表示
            Dim result As DialogResult
            If owner IsNot Nothing Then
                result = ofDialog.ShowDialog(owner)
            Else
                result = ofDialog.ShowDialog()
            End If

            If result = DialogResult.OK Then
                ' FileNames holds full paths; with one file picked it has a single element.
                retStr = ofDialog.FileNames
            End If

        Catch ex As Exception
            ' The exception text is followed by a resource suffix and shown to the user; retStr
            ' stays Nothing, so the caller sees the same result as Cancel.
            Dim msg As String = ex.Message & DSAFtpRes.FileDialogUtil_ShowOpenMultiFileDialog_01

            MessageBox.Show(msg, DSAFtpRes.FileDialogUtil_ShowOpenMultiFileDialog_02, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        Return retStr

    End Function

    ''' <summary>
    ''' ファイル保存ダイアログを表示する
    ''' </summary>
    ''' <param name="menuTitle">タイトル</param>
    ''' <param name="initialDirectory">初期ディレクトリ</param>
    ''' <param name="fileName">ファイル名</param>
    ''' <param name="filter">フィルタ</param>
    ''' <returns>保存するファイル名（エラーON時、String.empty）</returns>
    ''' <remarks></remarks>
    Public Shared Function ShowSaveFileDialog(ByVal menuTitle As String, _
                                              ByVal initialDirectory As String, _
                                              ByVal fileName As String, _
                                              ByVal filter As String) _
                                              As String

        ' Passes a Nothing owner to the owner-taking save overload.
        Return ShowSaveFileDialog(Nothing, menuTitle, initialDirectory, fileName, filter)
    End Function
    ''' <summary>
    ''' ファイル保存ダイアログを表示する
    ''' </summary>
    ''' <param name="owner">親ウィンドウ（null時はtopmostに表示される）</param>
    ''' <param name="menuTitle">タイトル</param>
    ''' <param name="initialDirectory">初期ディレクトリ</param>
    ''' <param name="fileName">ファイル名</param>
    ''' <param name="filter">フィルタ</param>
    ''' <returns>保存するファイル名（エラーON時、String.empty）</returns>
    ''' <remarks></remarks>
    Public Shared Function ShowSaveFileDialog(ByVal owner As IWin32Window, _
                                              ByVal menuTitle As String, _
                                              ByVal initialDirectory As String, _
                                              ByVal fileName As String, _
                                              ByVal filter As String) _
                                              As String

        ' Empty unless OK; SaveFileDialog does not create the file, so the caller must write it.
        Dim retStr As String = String.Empty

        ' ファイル保存ダイアログを生成する
        Dim ofDialog As New SaveFileDialog

        'タイトル
        If menuTitle <> String.Empty Then
            ofDialog.Title = menuTitle
        End If
        '初期ディレクトリ
        If initialDirectory <> String.Empty Then
            ofDialog.InitialDirectory = initialDirectory
        End If
        '初期ファイル名
        If fileName <> String.Empty Then
            ' A non-empty fileName fills the name box in advance, for example with a suggested
            ' name for the file to save.
            ofDialog.FileName = fileName
        End If
        'フィルタ
        If filter <> String.Empty Then
            ofDialog.Filter = filter
        Else
            ' The save dialog reuses the open dialog's resource filter when no filter is given.
            ofDialog.Filter = DSAFtpRes.FileDialogUtil_ShowOpenFileDialog_01
        End If

        ' ファイル保存ダイアログを表示
        Dim result As DialogResult
        If owner IsNot Nothing Then
            result = ofDialog.ShowDialog(owner)
        Else
            result = ofDialog.ShowDialog()
        End If

        ' On OK, FileName holds the full path the user chose, which may name a file that does not
        ' exist yet.
        If result = DialogResult.OK Then
            retStr = ofDialog.FileName
        End If

        Return retStr

    End Function

End Class
