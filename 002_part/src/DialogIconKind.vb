''' <summary>
''' バージョン情報ダイアログに表示するアイコンの種類
''' </summary>
Public Enum DialogIconKind
    Information
End Enum
