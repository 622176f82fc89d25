' Converts bytes into a line-wrapped escaped text form and reads that form back into bytes, with
' string variants that go through a caller-supplied Encoding. The constructor fills a 256-entry
' table once per instance, and Encode looks up each byte in it. Characters 33 to 126 stay as they
' are or get a ^ prefix, and every other byte becomes | followed by two hex digits. Encode then
' cuts output longer than 76 characters into lines ending in a backslash and CRLF. Decode drops
' line breaks, turns each | plus two hex digits into one byte and takes every other character as
' its own code.
Option Explicit On
Option Strict On

Imports System.IO
Imports System.Text

''' <summary>
''' バイト⇒エスケープシーケンス文字列への変換・文字列⇒バイトへの変換を行うクラス
''' </summary>
''' <remarks></remarks>
Public NotInheritable Class QuotedPrintableCodec
    ''' <summary>
    ''' バイト⇒エスケープ文字列への変換・文字列⇒バイト
    ''' </summary>
    ''' <remarks></remarks>
    Private convTable As String() = New String(255) {}

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' The table must be filled before Encode runs, since Encode indexes it for every byte.
        InitConvTable()
    End Sub

#Region "バイト配列→↑エスケープシーケンス文字列"

    ''' <summary>
    ''' バイト配列 ⇒ エスケープシーケンス文字列
    ''' </summary>
    ''' <param name="bytes">バイト配列</param>
    ''' <returns>エスケープシーケンス文字列</returns>
    ''' <remarks></remarks>
    Public Function Encode(ByVal bytes As Byte()) As String

        ' Nothing yields an empty string, and so does an empty array, which produces an empty
        ' buffer and skips both branches below.
        If bytes Is Nothing Then
            'NULL の場合、NULL文字列を返す
            Return String.Empty
        End If

        Dim strResBuffer As New StringBuilder()
        Dim strBuffer As String
        Dim strREBuffer As New StringBuilder()
        Dim strREBuffer2 As String

        For i As Integer = 0 To bytes.Length - 1
            ' A Byte index is always 0 to 255, so it cannot fall outside the table; for example,
            ' byte 10 appends |0A and byte 65 appends A.
            strREBuffer.Append(convTable(bytes(i)))
        Next

        strBuffer = strREBuffer.ToString()

        ' Output of at most 76 characters stays on one line; longer output is cut into chunks.
        If 76 < strBuffer.Length Then

            Dim totalLength As Integer = strBuffer.Length
            Dim tmp As String
            Dim fromIndex As Integer = 0
            Dim tempIndex As Integer
            Dim len As Integer
            Dim strLast As String

            While fromIndex < totalLength

                If 76 < totalLength - fromIndex Then

                    ' The chunk length keeps a three-character |XX escape whole. An escape
                    ' starting at offset 73 would span 73 to 75, and one at 74 would span 74 to
                    ' 76, so the cut moves before it; for example, with | at offset 74 the chunk
                    ' is 74 characters. Chunks are 73 to 75 characters, so with the trailing
                    ' backslash a line holds at most 76.
                    If strBuffer.Substring(fromIndex + 73, 1) = "|" Then

                        len = 73

                    ElseIf strBuffer.Substring(fromIndex + 74, 1) = "|" Then

                        len = 74

                    Else

                        len = 75

                    End If

                Else

                    ' 76文字目まで

                    len = totalLength - fromIndex

                End If

                tmp = strBuffer.Substring(fromIndex, len)

                ' 一旦、後方参照文字列のエスケープをキャンセル
                tmp = tmp.Replace("^|", "|") ' |
                ' Within each chunk a ^ before | or ) is dropped, then put back only when that
                ' character ends the chunk; for example, a^)b^) becomes a)b^).
                tmp = tmp.Replace("^)", ")") ' )

                tempIndex = tmp.Length
                ' A chunk is never empty here, so taking its last character stays in range.
                strLast = tmp.Substring(tempIndex - 1, 1)

                ' ^が行末に来た場合の対応
                Select Case strLast
                    Case "|"
                        strREBuffer2 = tmp.Substring(0, tempIndex - 1) + "^|"
                    Case ")"
                        strREBuffer2 = tmp.Substring(0, tempIndex - 1) + "^)"
                    Case Else
                        strREBuffer2 = tmp
                End Select

                strResBuffer.Append(strREBuffer2)
                fromIndex += len

                ' The continuation marker goes only between chunks, so the last line has no
                ' trailing backslash or CRLF.
                If fromIndex < totalLength Then
                    ' The "\" marks continuation, and CRLF starts the next line.
                    strResBuffer.Append("\" & vbCrLf)
                End If

            End While

        Else

            strREBuffer2 = strBuffer

            ' This check is needed because the last-character lookup below would fail on an empty
            ' string.
            If strREBuffer2 <> String.Empty Then

                ' 一旦、後方参照文字列のエスケープをキャンセル
                strREBuffer2 = strREBuffer2.Replace("^|", "|") ' |
                ' The same ^ handling as each chunk gets, applied to the single line.
                strREBuffer2 = strREBuffer2.Replace("^)", ")") ' )

                Dim templateIndex As Integer = strREBuffer2.Length
                Dim strLast As String = strREBuffer2.Substring(templateIndex - 1, 1)
                Dim strREBuffer3 As String

                ' ^が行末に来た場合の対応
                Select Case strLast
                    Case "|"
                        strREBuffer3 = strREBuffer2.Substring(0, templateIndex - 1) + "^|"
                    Case ")"
                        strREBuffer3 = strREBuffer2.Substring(0, templateIndex - 1) + "^)"
                    Case Else
                        strREBuffer3 = strREBuffer2
                End Select

                strResBuffer.Append(strREBuffer3)
            End If

        End If

        Return strResBuffer.ToString()

    End Function

    ''' <summary>
    ''' 文字列 ⇒ エスケープシーケンス文字列
    ''' </summary>
    ''' <param name="str">文字列</param>
    ''' <param name="encoding">文字コード</param>
    ''' <returns>エスケープシーケンス文字列</returns>
    ''' <remarks></remarks>
    Public Function EncodeString(ByVal str As String, ByVal encoding As Encoding) As String

        ' 文字列が NULL の場合、NULL文字列を返す
        If str = String.Empty Then
            ' VB's = treats Nothing as empty, so Nothing and an empty string both return
            ' String.Empty.
            Return String.Empty
        End If

        Dim strResBuffer As New StringBuilder()
        Dim strBuffer As String = str
        strBuffer = strBuffer.Replace(vbCrLf, vbCr)
        ' CRLF, a lone LF and a lone CR all become CR, so each kind of line break splits the text
        ' the same way.
        strBuffer = strBuffer.Replace(ControlChars.Lf, ControlChars.Cr)
        Dim tmp As String
        Dim tmpSB As String
        Dim i As Integer
        Dim tmpBytes As Byte()
        Dim tmpArray As String() = strBuffer.Split(ControlChars.Cr)

        For i = 0 To tmpArray.Length - 1

            tmp = tmpArray(i)

            ' Each line is encoded on its own, so its break is never escaped. For example, A CRLF
            ' B gives A, CRLF, B; a trailing break leaves an empty last line that adds only the
            ' CRLF.
            tmpBytes = encoding.GetBytes(tmp)
            tmpSB = Encode(tmpBytes)

            ' SBを文字列に結合する
            strResBuffer.Append(tmpSB)

            ' CRLF goes only between lines, so every original break, whatever its form, comes out
            ' as CRLF.
            If i < tmpArray.Length - 1 Then
                strResBuffer.Append(vbCrLf)
            End If

        Next

        Return strResBuffer.ToString()

    End Function

#End Region


#Region "↓（メール形式化文字列）エスケープシーケンス文字列→バイト配列"

    ''' <summary>
    ''' エスケープシーケンス文字列 ⇒ バイト配列
    ''' </summary>
    ''' <param name="str">エスケープシーケンス文字列</param>
    ''' <returns>バイト配列</returns>
    ''' <remarks></remarks>
    Public Function Decode(ByVal str As String) As Byte()

        Dim isInvalidSB As Boolean = False

        ' The invalid-input flag is dropped here; the two-argument overload tells whether any
        ' input was skipped or written literally.
        Decode = Decode(str, isInvalidSB)

    End Function
    ''' <summary>
    ''' エスケープシーケンス文字列 ⇒ バイト配列
    ''' ※不正系エスケープシーケンス有の時、isInvalidSBに、Trueを設定する。
    ''' </summary>
    ''' <param name="str">エスケープシーケンス文字列（0文字を渡さないでください）</param>
    ''' <returns>バイト配列</returns>
    ''' <remarks></remarks>
    Public Function Decode(ByVal str As String, <System.Runtime.InteropServices.Out()> ByRef isInvalidSB As Boolean) As Byte()

        ' Cleared first so a value the caller set earlier never carries into this result.
        isInvalidSB = False

        Dim index As Integer
        Dim strResBuffer As String = str

        Dim memory As New MemoryStream(1024)

        strResBuffer = strResBuffer.Replace(vbCrLf, vbCr)
        ' After this step all line breaks are removed, so Encode's line wrapping does not reach
        ' the byte output.
        strResBuffer = strResBuffer.Replace(ControlChars.Lf, ControlChars.Cr)

        ' 改行コードを削除する
        strResBuffer = strResBuffer.Replace(vbCr, String.Empty)

        index = 0
        While index < strResBuffer.Length

            If strResBuffer.Substring(index, 1) = "|" Then

                Try
                    ' Fewer than two characters after the | makes Substring throw, and text that
                    ' is not hex makes Convert.ToByte throw; both go to the Catch. For example,
                    ' |41 writes 0x41 and moves on three characters.
                    Dim tmpHexStr As String = strResBuffer.Substring(index + 1, 2)

                    memory.WriteByte(Convert.ToByte(tmpHexStr, 16))

                    index += 3
                Catch
                    ' The | itself is written as a byte and the scan moves on one character, so
                    ' the two characters after it are read as ordinary text; the flag records the
                    ' bad escape.
                    Try
                        Dim tmpStr = strResBuffer.Substring(index, 1)
                        memory.WriteByte(Convert.ToByte(Char.Parse(tmpStr)))
                    Catch

                    End Try
                    index += 1
                    isInvalidSB = True
                End Try

            Else

                Try
                    Dim tmpStr = strResBuffer.Substring(index, 1)
                    ' Convert.ToByte of a Char takes its code; a character above 255 overflows, is
                    ' skipped and sets the flag, so the output has one byte fewer.
                    memory.WriteByte(Convert.ToByte(Char.Parse(tmpStr)))
                Catch
                    isInvalidSB = True
                End Try

                index += 1

            End If

        End While

        ' An empty input skips the loop and gives an empty array.
        Return memory.ToArray()

    End Function

    ''' <summary>
    ''' エスケープシーケンス文字列 ⇒ 文字列
    ''' </summary>
    ''' <param name="str">エスケープシーケンス文字列</param>
    ''' <param name="encoding">文字コード</param>
    ''' <returns>文字列</returns>
    ''' <remarks></remarks>
    Public Function DecodeString(ByVal str As String, ByVal encoding As Encoding) As String

        Dim isInvalidSB As Boolean = False

        ' Like Decode, this overload drops the invalid flag.
        DecodeString = DecodeString(str, encoding, isInvalidSB)

    End Function
    ''' <summary>
    ''' エスケープシーケンス文字列 ⇒ 文字列
    ''' </summary>
    ''' <param name="str">エスケープシーケンス文字列</param>
    ''' <param name="encoding">文字コード</param>
    ''' <returns>文字列</returns>
    ''' <remarks></remarks>
    Public Function DecodeString(ByVal str As String, ByVal encoding As Encoding, ByRef isInvalidSB As Boolean) As String

        isInvalidSB = False

        ' The flag from Decode flows straight into the caller's ByRef argument.
        Dim byteArr As Byte() = Decode(str, isInvalidSB)
        ' The bytes are read with the caller's encoding, which must match the one given to
        ' EncodeString for the text to come back.
        Dim strResBuffer As String = encoding.GetString(byteArr)

        Return strResBuffer

    End Function

    ''' <summary>
    ''' ( Bin → SB ) の変換テーブルを初期化する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitConvTable()

        Dim i As Integer

        'まず一旦、全て標準の変換形式を代入
        For i = 0 To 255
            ' X2 gives two uppercase hex digits, so every default entry is three characters; for
            ' example, 32 becomes |20 and 255 becomes |FF. Decode's two-digit read and Encode's
            ' line cut rely on this fixed width.
            convTable(i) = "|" & i.ToString("X2")
        Next

        '次に逸脱要素を代入
        convTable(33) = "!" ' !
        ' Every code from 33 to 126 is overwritten below, either as the character itself or as ^
        ' plus the character; codes 0 to 32 and 127 to 255 keep the |XX form.
        convTable(34) = "^""" ' "
        convTable(35) = "#" ' #
        convTable(36) = "$" ' $
        convTable(37) = "%" ' %
        convTable(38) = "^&" ' &
        convTable(39) = "'" ' '
        convTable(40) = "^(" ' (
        convTable(41) = "^)" ' )
        convTable(42) = "^*" ' *
        convTable(43) = "^+" ' +
        convTable(44) = "," ' ,
        convTable(45) = "-" ' -
        convTable(46) = "." ' .
        convTable(47) = "^/" ' /
        convTable(48) = "0" ' 0
        convTable(49) = "1" ' 1
        convTable(50) = "2" ' 2
        convTable(51) = "3" ' 3
        convTable(52) = "4" ' 4
        convTable(53) = "5" ' 5
        convTable(54) = "6" ' 6
        convTable(55) = "7" ' 7
        convTable(56) = "8" ' 8
        convTable(57) = "9" ' 9
        convTable(58) = ":" ' :
        convTable(59) = "^;" ' ;
        convTable(60) = "^<" ' <
        convTable(61) = "^=" ' =
        convTable(62) = "^>" ' >
        convTable(63) = "?" ' ?
        convTable(64) = "@" ' @
        convTable(65) = "A" ' A
        convTable(66) = "B" ' B
        convTable(67) = "C" ' C
        convTable(68) = "D" ' D
        convTable(69) = "E" ' E
        convTable(70) = "F" ' F
        convTable(71) = "G" ' G
        convTable(72) = "H" ' H
        convTable(73) = "I" ' I
        convTable(74) = "J" ' J
        convTable(75) = "K" ' K
        convTable(76) = "L" ' L
        convTable(77) = "M" ' M
        convTable(78) = "N" ' N
        convTable(79) = "O" ' O
        convTable(80) = "P" ' P
        convTable(81) = "Q" ' Q
        convTable(82) = "R" ' R
        convTable(83) = "S" ' S
        convTable(84) = "T" ' T
        convTable(85) = "U" ' U
        convTable(86) = "V" ' V
        convTable(87) = "W" ' W
        convTable(88) = "X" ' X
        convTable(89) = "Y" ' Y
        convTable(90) = "Z" ' Z
        convTable(91) = "^[" ' [
        ' The backslash stays as it is, even though Encode also uses it to mark a line
        ' continuation.
        convTable(92) = "\" ' \
        convTable(93) = "^]" ' ]
        convTable(94) = "^^" ' ^
        convTable(95) = "_" ' _
        convTable(96) = "`" ' `
        convTable(97) = "a" ' a
        convTable(98) = "b" ' b
        convTable(99) = "c" ' c
        convTable(100) = "d" ' d
        convTable(101) = "e" ' e
        convTable(102) = "f" ' f
        convTable(103) = "g" ' g
        convTable(104) = "h" ' h
        convTable(105) = "i" ' i
        convTable(106) = "j" ' j
        convTable(107) = "k" ' k
        convTable(108) = "l" ' l
        convTable(109) = "m" ' m
        convTable(110) = "n" ' n
        convTable(111) = "o" ' o
        convTable(112) = "p" ' p
        convTable(113) = "q" ' q
        convTable(114) = "r" ' r
        convTable(115) = "s" ' s
        convTable(116) = "t" ' t
        convTable(117) = "u" ' u
        convTable(118) = "v" ' v
        convTable(119) = "w" ' w
        convTable(120) = "x" ' x
        convTable(121) = "y" ' y
        convTable(122) = "z" ' z
        convTable(123) = "^{" ' {
        convTable(124) = "^|" ' |
        convTable(125) = "^}" ' }
        convTable(126) = "^~" ' ~

    End Sub

#End Region


End Class
