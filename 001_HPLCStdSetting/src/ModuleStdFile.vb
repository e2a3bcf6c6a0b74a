' Loads and saves a table of seven standards held in four parallel module arrays, with each entry
' stored as one Shift_JIS line of fixed byte widths. StdListRead fills the arrays from a file, and
' if any step fails it fills numbered defaults instead. StdListWrite prints the arrays back in the
' same layout.
Option Strict Off
Option Explicit On

Module ModuleStdFile
    Public fStdNum(7) As Integer
    Public fStdType(7) As Integer
    Public fStdName(7) As String
    Public fStdFileName(7) As String

    Public Function StdListRead(path As String) As Integer
        Dim filepath As String
        Dim fileNo As Short
        Dim readBuf As String
        Dim i As Integer
        Dim sp() As String
        Dim bytedat() As Byte
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS") 'Ver1.1.0.4

        On Error GoTo ErrorHandle

        filepath = path
        'ファイルを開く
        fileNo = FreeFile()
        FileOpen(fileNo, filepath, OpenMode.Input)

        For i = 0 To 6

            'ファイルからデータを読み込む
            readBuf = LineInput(fileNo)
            ' Offsets count Shift_JIS bytes: byte 0 is the number, byte 1 the type, bytes 2–21 the
            ' name, and the rest the file name.
            bytedat = enc.GetBytes(readBuf)

            ' Val of a non-digit gives 0.
            fStdNum(i) = Val(enc.GetString(bytedat, 0, 1)) 'Ver1.1.0.4
            fStdType(i) = Val(enc.GetString(bytedat, 1, 1))
            fStdName(i) = enc.GetString(bytedat, 2, 20)
            ' A line shorter than 22 bytes makes GetString throw, which jumps to the
            ' default-filling handler.
            fStdFileName(i) = enc.GetString(bytedat, 22, bytedat.Length - 22)
            sp = Split(fStdFileName(i), ",")
            ' Keeps only the text before the first comma, which is the terminator StdListWrite
            ' appends.
            fStdFileName(i) = sp(0)

        Next i

        FileClose(fileNo)
        Return 0
ErrorHandle:
        FileClose(fileNo)
        For i = 0 To 6
            ' Index 0 becomes number 1, type 1, file "Sample1.csv".
            fStdNum(i) = 1 + i
            fStdType(i) = 1
            fStdName(i) = fStdNum(i).ToString & ". 予備             "
            fStdFileName(i) = "Sample" & fStdNum(i).ToString & ".csv"
        Next i

        MsgBox(filepath & "の読み込みに失敗しました", MsgBoxStyle.Critical)
        Return 1
    End Function

    Public Function StdListWrite(filepath As String) As Integer
        Dim s As String
        Dim fileNo As Short
        Dim i As Integer

        On Error GoTo ErrorHandle


        'ファイルを開く
        fileNo = FreeFile()
        FileOpen(fileNo, filepath, OpenMode.Output)

        For i = 0 To 6

            s = fStdNum(i).ToString
            s = s & fStdType(i).ToString
            ' No padding is added here, so each name must already fill 20 bytes for StdListRead to
            ' split the line at the same place.
            s = s & fStdName(i)
            s = s & fStdFileName(i)
            s = s & ","

            'ファイルに書き込む
            PrintLine(fileNo, s)

        Next i

        FileClose(fileNo)
        Return 0
ErrorHandle:
        FileClose(fileNo)
        MsgBox(filepath & "の書き込みに失敗しました", MsgBoxStyle.Critical)
        Return 1
    End Function

    '文字列のバイト数を指定する範囲で取り出して返す　Ver1.1.0.4　不具合対応
    '引数　元の文字列,開始位置,取り出す長さ
    '戻り値　取り出した文字列（全角文字が半分しか入ってない場合は、その文字は含まない）
    Public Function SubstringByte(readBuf As String, scol As Integer, clen As Integer) As String
        Dim ret As String
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim bytedat() As Byte
        Dim chkenc As String
        Dim ch As Char

        bytedat = enc.GetBytes(readBuf)
        ' Returns "" when scol is at or past the byte length, and trims clen to the bytes that
        ' remain.
        If bytedat.Length < (scol + 1) Then
            SubstringByte = ""
            Exit Function
        End If
        If bytedat.Length < (scol + clen) Then
            clen = bytedat.Length - scol
        End If
        ret = enc.GetString(bytedat, scol, clen)
        ' Decoding bytes 0..scol ends with the character that holds byte scol. If it differs from
        ' ret's first character, scol fell inside a double-byte character and that fragment is
        ' dropped. For "aあb" with scol 2 and clen 2, the result is "b".
        chkenc = enc.GetString(bytedat, 0, scol + 1)
        ch = readBuf.Chars(chkenc.Length - 1)
        If 0 < ret.Length Then
            If ch <> ret.Chars(0) Then
                ret = ret.Substring(1)
                If ret = Nothing Then ret = ""
            End If
        End If
        ' Makes the same check at the last byte to drop a trailing half character.
        chkenc = enc.GetString(bytedat, 0, scol + clen)
        ch = readBuf.Chars(chkenc.Length - 1)
        If 0 < ret.Length Then
            If ch <> ret.Chars(ret.Length - 1) Then
                ret = ret.Substring(0, ret.Length - 1)
                If ret = Nothing Then ret = ""
            End If
        End If
        SubstringByte = ret
    End Function

End Module
