Option Explicit On
Option Strict On

Imports System.Text

''' <summary>
''' Base64 text whose characters are replaced through a fixed permutation of the Base64
''' alphabet. The "=" padding stays as it is.
''' </summary>
Public NotInheritable Class SubstitutionCodec

    Private Const PlainTable As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"
    Private Const CodeTable As String = "KUMfy3T4rtAVBQIWL21qYdShecx9soRwm7+nOHkzujvP5abFCNg6lXGi0ED/ZJ8p"

    ''' <summary>
    ''' バイト配列 ⇒ 置換文字列
    ''' </summary>
    Public Function Encode(ByVal bytes As Byte()) As String

        If bytes Is Nothing OrElse bytes.Length = 0 Then
            Return String.Empty
        End If

        Return Translate(Convert.ToBase64String(bytes), PlainTable, CodeTable)

    End Function

    ''' <summary>
    ''' 文字列 ⇒ 置換文字列
    ''' </summary>
    Public Function EncodeString(ByVal str As String, ByVal encoding As Encoding) As String

        If str = String.Empty Then
            Return String.Empty
        End If

        Return Encode(encoding.GetBytes(str))

    End Function

    ''' <summary>
    ''' 置換文字列 ⇒ バイト配列
    ''' ※表にない文字を読み飛ばした時、isInvalid に True を設定する。
    ''' </summary>
    Public Function Decode(ByVal str As String, <System.Runtime.InteropServices.Out()> ByRef isInvalid As Boolean) As Byte()

        isInvalid = False

        Dim base64 As New StringBuilder()
        For Each c As Char In str.Replace(ControlChars.Cr, String.Empty).Replace(ControlChars.Lf, String.Empty)
            If c = "="c OrElse CodeTable.IndexOf(c) >= 0 Then
                base64.Append(c)
            Else
                isInvalid = True
            End If
        Next

        ' A malformed length throws FormatException, which the callers report.
        Return Convert.FromBase64String(Translate(base64.ToString(), CodeTable, PlainTable))

    End Function

    ''' <summary>
    ''' Replaces each character found in fromTable by the one at the same place in toTable.
    ''' </summary>
    Private Shared Function Translate(ByVal str As String, ByVal fromTable As String, ByVal toTable As String) As String

        Dim result As New StringBuilder(str.Length)
        For Each c As Char In str
            Dim index As Integer = fromTable.IndexOf(c)
            result.Append(If(index >= 0, toTable(index), c))
        Next

        Return result.ToString()

    End Function

End Class
