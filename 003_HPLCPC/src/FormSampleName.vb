Option Strict On
Option Explicit On

Imports System.Text

Public Class FormSampleName

    '――――――― フォームロード ―――――――
    Private Sub FormSampleName_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        TextBoxSampleName.Text = RTrim(fSampleName)         ' サンプル名表示

    End Sub


    '――――――――――――――――――――――――――――――――――
    '   データ分割対応版                                20.11.19
    '――――――― Yes ―――――――
    Private Sub ButtonYes_Click(sender As Object, e As EventArgs) Handles ButtonYes.Click

        Dim s As String = TextBoxSampleName.Text        ' サンプル名取り込み

        ' An empty name keeps the old name but still hides the dialog.
        If s <> "" Then

            ' サンプル名文字数チェック                          20.11.19
            If s.Length > 24 Or Encoding.GetEncoding("Shift_JIS").GetByteCount(s) > 44 Then
                MsgBox("入力文字数が上限を超えています", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' サンプル名がある時の処理
            fSampleName = SubstringByte(Mid(s & Space(44), 1, 44), 0, 44)    'サンプル名を設定(全角2バイト文字#1止まり対応)
            ' Owner must be a FormSokutei, otherwise the cast throws.
            CType(Me.Owner, FormSokutei).Label2.Text = fSampleName           'サンプル名を表示
            Call s_SetteiWrite()                                             '設定を記録
            FormMainHPLC.TextBox1.Text = RTrim(fSampleName)                  '
        End If

        Me.Hide()

    End Sub

    '――――― No ―――――
    Private Sub ButtonNo_Click(sender As Object, e As EventArgs) Handles ButtonNo.Click

        TextBoxSampleName.Text = RTrim(fSampleName)     ' サンプル名表示

        Me.Hide()

    End Sub

    '――――― フォームが閉じる時 ―――――
    Private Sub FormSampleName_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' Only the user's own close is cancelled: that keeps this instance alive for reuse, and
        ' the close box then acts like No. The owner or the application closing closes it too.
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        e.Cancel = True                                 ' 閉じない
        TextBoxSampleName.Text = RTrim(fSampleName)     ' サンプル名表示
        Me.Hide()

    End Sub


    '***** フォーム表示状態変化【測定終了】 *****
    Private Sub FormSampleName_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        'Note. データファイル名の命名規則は　"Data_(年月日_時分秒).csv"　とする
        '入力した日時情報の順、つまり年月日、時分秒の順 にソート(Sort)すると、時系列で並ぶ由
        If Me.Visible = False Then
            ' Runs on every hide, so Yes, No and the close box all save the data. The
            ' yyyyMMdd_HHmmss stamp makes file names sort chronologically; two hides in the same
            ' second produce the same name.
            s_DataWrite(My.Application.Info.DirectoryPath & "\Data\" & "Data_" & Format(Now, "yyyyMMdd_HHmmss") & ".csv")
        End If
    End Sub


End Class
