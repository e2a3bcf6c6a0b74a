''' <summary>
''' Shows a modal OK notice with the system Information icon drawn centred in PictureBoxIcon. OK
''' returns DialogResult.OK, and the form disposes itself once closed.
''' </summary>
Public Class FormShortPrimingEnd

    Private Sub FormShortPrimingEnd_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '' アイコンを取得して表示する
        Dim bmp As New Bitmap(PictureBoxIcon.Width, PictureBoxIcon.Height)
        Dim g As Graphics = Graphics.FromImage(bmp)
        ' Information アイコンの座標を計算
        With bmp.Size
            ' Centres using the Asterisk icon's size, which the Information icon shares.
            Dim x As Integer = (.Width - SystemIcons.Asterisk.Size.Width) / 2
            Dim y As Integer = (.Height - SystemIcons.Asterisk.Size.Height) / 2
            g.DrawIcon(SystemIcons.Information, x, y)
        End With
        g.Dispose()
        PictureBoxIcon.Image = bmp
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FormShortPrimingEnd_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Disposing here means an instance can be shown only once.
        Me.Dispose()
    End Sub
    Public Sub ShowModal()
        ShowDialog()
    End Sub
End Class
