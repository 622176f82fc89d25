''' <summary>
''' ファイルダイアログの既定の文字列
''' </summary>
Public NotInheritable Class DSAFtpRes

    ''' <summary>
    ''' A filter is display text, a pipe, then a pattern, and this single pair makes the dialog list
    ''' every file.
    ''' </summary>
    Public Const FileDialogUtil_ShowOpenFileDialog_01 As String = "All files (*.*)|*.*"
    Public Const FileDialogUtil_ShowOpenMultiFileDialog_01 As String = " The file dialog could not be shown."
    Public Const FileDialogUtil_ShowOpenMultiFileDialog_02 As String = "File dialog"

    Private Sub New()
    End Sub

End Class
