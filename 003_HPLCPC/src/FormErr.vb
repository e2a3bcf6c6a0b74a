' Shows the error log when the form loads. errFileLReadDisp opens a random-access ring-buffer file
' whose record 1 is a header holding start, end, read and write positions, then lists each stored
' record oldest first in ListView1 as number, date, time, code and message. errFileRReadDisp walks
' the same buffer newest first, and errFileReadDisp parses a daily text file instead. Button2 and
' the number column header both flip the sort order, and closing the form shows its owner again.
Option Strict Off
Option Explicit On



Public Class FormErr

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub FormErr_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        errFileLReadDisp() 'エラー循環ファイル読込表示

    End Sub

    Private Sub FormErr_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Owner must be set when this form is shown, because it is used here without a check.
        Me.Owner.Show()
    End Sub

    Private Sub FormErr_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        FormLocationSet(Me) 'フォーム位置補正(ｙ座標0で表示，ディスプレイ20インチ時)
    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        ' Only hides the indicator and this button; the listed rows and the log file are left
        ' unchanged.
        Label4.Visible = False 'エラー発生表示 開放
        Button4.Visible = False 'エラー確認ボタン表示 開放
    End Sub

    Private Sub errFileReadDisp()
        Dim filename As String
        Dim num As Short

        ' Any failure, such as no file for today, closes the file and keeps whatever rows were
        ' already added.
        On Error GoTo FileRead_err

        'ファイル名設定
        filename = My.Application.Info.DirectoryPath & "\Data\Err_" & Format(Now, "yyyyMMdd") & ".txt"

        'ファイルオープン
        num = FreeFile() ' 空いているファイル番号を取得
        FileOpen(num, filename, OpenMode.Input)

        'ヘッタディスプレイ部
        Dim str As String = ""
        Dim i As Integer
        With ListView1

            'エラー発生表示
            While Not EOF(num)
                'データ読込み(順次読取)
                Input(num, str)

                'Listview表示データ設定
                i = .Items.Count
                .Items.Add(" ", i)
                .Items(i).SubItems.Add((i + 1).ToString)
                ' Each line is sliced by fixed columns: characters 1-10 are the date, 12-19 the
                ' time, 21-23 the code and 25 onward the message, so separators sit at 11, 20 and
                ' 24.
                .Items(i).SubItems.Add(Mid(str, 1, 10))
                .Items(i).SubItems.Add(Mid(str, 12, 8))
                .Items(i).SubItems.Add(Mid(str, 21, 3))
                .Items(i).SubItems.Add(Mid(str, 25))

            End While
        End With

        FileClose(num) 'ファイルのclose

FileRead_exit:
        Exit Sub

FileRead_err:
        FileClose(num)
        Resume FileRead_exit
    End Sub

    Private Sub errFileRReadDisp()
        Dim fname As String
        Dim num As Short

        Dim sStartp As Integer
        Dim sEndp As Integer
        Dim sReadp As Integer
        Dim sWritep As Integer

        Dim i As Integer

        On Error GoTo FileRead_err

        'ファイル名設定
        fname = My.Application.Info.DirectoryPath & dataDName & errFName

        'ファイルオープン
        num = FreeFile()
        ' Record length is the header size, so the header and every data slot share one size, and
        ' buffer position p is stored at file record p+1.
        FileOpen(num, fname, OpenMode.Random, , , Len(errh))

        'ヘッダ部読込
        FileGet(num, errh, 1)
        sStartp = errh.sStartp      'バッファ開始位置
        sEndp = errh.sEndp        'バッファ終了位置
        sReadp = errh.sReadp       'バッファ読出位置
        sWritep = errh.sWritep      'バッファ書込位置

        ' Equal read and write positions mean the buffer is empty.
        If sReadp = sWritep Then GoTo FileRead_close

        'ヘッタディスプレイ部
        With ListView1

            'エラー発生表示
            Do
                ' Steps back from the write position to list newest first, wrapping to sEndp below
                ' 1; for example, read 1 and write 4 reads positions 3, 2 and 1, then stops when
                ' the pointer meets the read position.
                sWritep = sWritep - 1               '書込み位置
                If sWritep < 1 Then sWritep = sEndp
                FileGet(num, errd, sWritep + 1) 'バッファ最後のデータから読込み

                'Listview表示データ設定
                i = .Items.Count
                .Items.Add(" ", i)          'インデックス
                .Items(i).SubItems.Add((i + 1).ToString)  'インデックス
                .Items(i).SubItems.Add(Mid(errd.sDateTime, 1, 10))              '年月日
                .Items(i).SubItems.Add(Mid(errd.sDateTime, 12, 8))              '時分秒
                .Items(i).SubItems.Add(errd.sCode)     'エラーコード
                .Items(i).SubItems.Add(errd.sErr)      'エラー内容

                If sWritep = sReadp Then Exit Do   'バッファ先頭？
            Loop

        End With

FileRead_close:
        FileClose(num) 'ファイルのclose

FileRead_exit:
        Exit Sub

FileRead_err:
        FileClose(num) 'ファイルのclose
        Resume FileRead_exit
    End Sub

    Private Sub errFileLReadDisp()
        Dim fname As String
        Dim num As Short

        Dim sStartp As Integer
        Dim sEndp As Integer
        Dim sReadp As Integer
        Dim sWritep As Integer

        Dim i As Integer

        On Error GoTo FileRead_err

        'ファイル名設定
        fname = My.Application.Info.DirectoryPath & dataDName & errFName

        'ファイルオープン
        num = FreeFile()
        FileOpen(num, fname, OpenMode.Random, , , Len(errh))

        'ヘッダ部読込
        FileGet(num, errh, 1)
        sStartp = errh.sStartp      'バッファ開始位置
        sEndp = errh.sEndp        'バッファ終了位置
        sReadp = errh.sReadp       'バッファ読出位置
        sWritep = errh.sWritep      'バッファ書込位置

        ' Only local copies of the pointers advance and nothing is written back, so viewing does
        ' not consume the log.
        If sReadp = sWritep Then GoTo FileRead_close

        'ヘッタディスプレイ部
        With ListView1

            'エラー発生表示

            Do
                ' Reads oldest first, from the read position up to just before the write position,
                ' wrapping from sEndp to sStartp; for example, start 1, end 100, read 98 and write
                ' 2 lists positions 98, 99, 100 and 1.
                FileGet(num, errd, sReadp + 1) 'バッファ先頭から読込み

                'Listview表示データ設定
                i = .Items.Count
                ' Zero padding makes text sorting follow number order: "00009" sorts before
                ' "00010", whereas "9" would sort after "10".
                .Items.Add(Format$(i, "00000"), i) 'インデックス (sort key: number order)
                .Items(i).SubItems.Add((i + 1).ToString)  'インデックス
                .Items(i).SubItems.Add(Mid(errd.sDateTime, 1, 10))              '年月日
                .Items(i).SubItems.Add(Mid(errd.sDateTime, 12, 8))              '時分秒
                .Items(i).SubItems.Add(errd.sCode)     'エラーコード
                .Items(i).SubItems.Add(errd.sErr)      'エラー内容

                sReadp = sReadp + 1       '次レコード
                If sReadp > sEndp Then sReadp = sStartp

                'バッファ最後？
                If sWritep = sReadp Then Exit Do
            Loop

        End With

FileRead_close:
        FileClose(num) 'ファイルのclose

FileRead_exit:
        Exit Sub

FileRead_err:
        FileClose(num) 'ファイルのclose
        Resume FileRead_exit
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        '逆順ソート
        If ListView1.Sorting = SortOrder.Descending Then
            ListView1.Sorting = SortOrder.Ascending
        Else
            ListView1.Sorting = SortOrder.Descending
        End If

    End Sub

    Private Sub ListView1_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles ListView1.ColumnClick
        ' Column 1 is the number subitem; clicks on other headers are ignored.
        If e.Column = 1 Then '番号カラムヘッダクリック時
            If ListView1.Sorting = SortOrder.Descending Then
                ListView1.Sorting = SortOrder.Ascending
            Else
                ListView1.Sorting = SortOrder.Descending
            End If
        End If

    End Sub

End Class
