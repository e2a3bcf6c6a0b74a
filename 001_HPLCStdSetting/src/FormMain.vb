' Edits a fixed table of seven standard samples in an HPLC standard list file, each with a number,
' type, padded name and data file name. Loading and the reload button read the file into shared
' arrays through StdListRead, fill the list box with the names and select the first entry.
' Selecting an entry copies that index's values into the edit controls; leaving a control writes
' its value back to the arrays at the selected index. Saving writes the arrays through
' StdListWrite and rebuilds the list.
Imports System.Text

Public Class FormMain

    Private Sub FormMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        TextBoxReadFile.Text = My.Application.Info.DirectoryPath & "\HPLC_StdList.txt"
        Call ReadStdFile()                  '標準検体名読込

        Call StdListSet(fStdName)           '標準検体名の一覧を表示

        ListBoxStd.SelectedIndex = 0        '初期状態（第1位）で選択状態にする

    End Sub

    Private Sub ReadStdFile()               '標準検体ファイル読込

        ' StdListRead returning 0 means success; any other value only changes the status label,
        ' and the list is refilled either way.
        If (StdListRead(TextBoxReadFile.Text)) = 0 Then
            LabelWriteComp.Text = "読込完了"
        Else
            LabelWriteComp.Text = "読込失敗"
        End If
        Call StdListSet(fStdName)           '標準検体名の一覧を表示
        ListBoxStd.SelectedIndex = 0        '初期状態（第1位）で選択状態にする

    End Sub

    Private Sub ButtonWrite_Click(sender As Object, e As EventArgs) Handles ButtonWrite.Click     '設定を保存
        ' Rebuilding the list clears its items and loses the selection, so the index is kept here
        ' and restored after a successful write.
        Dim j As Integer = ListBoxStd.SelectedIndex
        If (StdListWrite(TextBoxReadFile.Text)) = 0 Then
            Call StdListSet(fStdName)           '標準検体名の一覧を表示
            LabelWriteComp.Text = "書込完了"
            ListBoxStd.SelectedIndex = j
        End If
    End Sub


    Private Sub ListBoxStd_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBoxStd.SelectedIndexChanged
        With DirectCast(sender, ListBox)
            NumericUpDownNum.Value = fStdNum(.SelectedIndex)                    'NumericUpDown標準検体番号
            NumericUpDownType.Value = fStdType(.SelectedIndex)                  'NumericUpDown標準検体タイプ
            ' TrimEnd strips the space padding that the name field receives when it is stored, so
            ' the text box shows only the typed name.
            TextBoxStdName.Text = fStdName(.SelectedIndex).TrimEnd()            'TextBox標準検体名
            TextBoxStdFileName.Text = fStdFileName(.SelectedIndex).TrimEnd()    'TextBox標準検体ファイル名
        End With
    End Sub


    Private Sub StdListSet(ByVal stdname() As String)               '標準検体名の一覧を表示

        ListBoxStd.Items.Clear()                                    '標準検体名一覧の項目をクリア

        ' Exactly indices 0 to 6 are added, so the name array must hold at least seven entries.
        For i As Integer = 0 To 6
            ListBoxStd.Items.Add(stdname(i))                        '標準検体名一覧を項目追加

        Next i

    End Sub
    Private Sub NumericUpDownNum_Leave(sender As Object, e As EventArgs) Handles NumericUpDownNum.Leave
        '標準検体番号出力
        If sender.text = "" Then
            sender.text = "1"
        End If
        fStdNum(ListBoxStd.SelectedIndex) = Convert.ToInt32(NumericUpDownNum.Value)
    End Sub

    Private Sub NumericUpDownType_Leave(sender As Object, e As EventArgs) Handles NumericUpDownType.Leave
        '標準検体タイプ出力
        If sender.text = "" Then
            sender.text = "1"
        End If
        fStdType(ListBoxStd.SelectedIndex) = Convert.ToInt32(NumericUpDownType.Value)
    End Sub

    Private Sub TextBoxStdName_Leave(sender As Object, e As EventArgs) Handles TextBoxStdName.Leave
        '標準検体名出力
        Dim s As String = DirectCast(sender, TextBox).Text                      '先頭の20バイトだけ切り出す
        '入力が20バイトに満たない時は空白で埋める
        If Encoding.GetEncoding("Shift_JIS").GetByteCount(s) < 20 Then
            s = Mid(s & Space(20), 1, 20)
            '20バイトを超える部分は切り捨て
            s = SubstringByte(s, 0, 20)
        End If
        fStdName(ListBoxStd.SelectedIndex) = s                             '標準検体名代入
    End Sub

    Private Sub TextBoxStdFileName_Leave(sender As Object, e As EventArgs) Handles TextBoxStdFileName.Leave
        '標準検体ファイル名出力
        fStdFileName(ListBoxStd.SelectedIndex) = TextBoxStdFileName.Text
    End Sub

    Private Sub Reset_CompLabel(sender As Object, e As EventArgs) Handles TextBoxStdFileName.Enter, TextBoxStdName.Enter, ListBoxStd.Enter, NumericUpDownNum.Enter, NumericUpDownType.Enter
        ' Entering any edit control clears the read or write status so a stale message does not
        ' remain.
        LabelWriteComp.Text = ""
    End Sub

    Private Sub Check_Textbox(sender As Object, e As EventArgs) Handles TextBoxStdName.TextChanged
        With DirectCast(sender, TextBox)
            '標準検体名の長さが20バイトを超えないかを毎度確認
            If Encoding.GetEncoding("Shift_JIS").GetByteCount(.Text) > 20 Then
                ' Assigning Text moves the caret to the start, so its position is saved and
                ' restored. The assignment raises TextChanged again, but the shortened text passes
                ' the check and the handler stops.
                Dim intCus As Integer = .SelectionStart                         '20バイトを超える部分は切り捨て
                .Text = SubstringByte(.Text, 0, 20)
                .SelectionStart = intCus
            End If
        End With
    End Sub

    Private Sub ButtonReload_Click(sender As Object, e As EventArgs) Handles ButtonReload.Click
        Call ReadStdFile()           '標準検体ファイル読込
    End Sub

    Private Sub ButtonGetFileName_Click(sender As Object, e As EventArgs) Handles ButtonGetFileName.Click
        With OFDstd
            .Filter = "csvファイル|*.csv|すべてのファイル|*.*"                  '表示するファイルのフィルタ
            .InitialDirectory = My.Application.Info.DirectoryPath & "\Data"     '表示するディレクトリ
            If .ShowDialog() = DialogResult.OK Then                             'ダイアログを表示し、ファイルが選択された時だけ反映する

                ' Only the file name is kept, without its folder.
                TextBoxStdFileName.Text = .SafeFileName                             '結果をTextBoxへ
                ' Setting Text does not update the array; focusing the box means its Leave handler
                ' will store the name.
                TextBoxStdFileName.Select()                                         'TextBoxにフォーカスを移動させる
                TextBoxStdFileName.SelectionStart = TextBoxStdFileName.Text.Length  'カーソルキーも右端へ移動させる
            End If
        End With
    End Sub
End Class
