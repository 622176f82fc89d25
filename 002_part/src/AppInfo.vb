''' <summary>
''' バージョン情報ダイアログの表題と各行
''' </summary>
Public NotInheritable Class AppInfo

    ''' <summary>
    ''' These are the parts of the about dialog's title and message, which shows the version before
    ''' the release and ends with the footer.
    ''' </summary>
    Public Const ProductTitle As String = "dsa"
    Public Const VersionText As String = "2.2.0.17006"
    Public Const ReleaseText As String = "2017-01-06"
    Public Const FooterText As String = "Base64, substitution and escape encoding of text and files."

    Private Sub New()
    End Sub

End Class
