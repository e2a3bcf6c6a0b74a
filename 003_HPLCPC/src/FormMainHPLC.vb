Imports System.Drawing.Drawing2D ' 7.19追加
Imports System.Threading
Imports System.Windows.Forms.DataVisualization.Charting
Imports NonHCopyNet
Imports System.IO.Ports

Partial Public Class FormMainHPLC
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TextBox22 As TextBox
    Friend WithEvents TextBox23 As TextBox
    Friend WithEvents TextBox24 As TextBox
    Friend WithEvents TextBox25 As TextBox
    Friend WithEvents TextBox26 As TextBox
    Friend WithEvents TextBox27 As TextBox
    Friend WithEvents TextBox28 As TextBox
    Friend WithEvents TextBox29 As TextBox
    Friend WithEvents TextBox30 As TextBox
    Friend WithEvents Label32 As Label
    Friend WithEvents Label34 As Label

    'リピート測定で指定された回数分だけリピート測定した時にシングルモードにするための関数
    Private Sub SetSingleMode()
        ' Only controls placed directly on the form are visited, not ones inside containers.
        For Each ctl2 As Control In Me.Controls
            Select Case ctl2.Name
                Case "Label32", "Label34"
                    ctl2.BackColor = Color.Gainsboro
                Case "TextBox22", "TextBox23", "TextBox24", "TextBox25", "TextBox26", "TextBox27", "TextBox28", "TextBox29", "TextBox30"
                    ctl2.BackColor = Color.Gainsboro
                    ctl2.Text = ""
                    ctl2.Enabled = False
            End Select
        Next
    End Sub

    Private Sub FixDataDelay()
        'データ解析に間に合わないときに処理
        If DataCnt < DataCntMax - 4 Then
            ' Waits until the sample count passes the end of the current repeat's share, e.g.
            ' DataCntMax 1200 and 3 repeats with SokuteiCnt 1 waits past 800.
            While DataCnt <= DataCntMax / Val(fRepeatNumStr) * (SokuteiCnt + 1)
                Thread.Sleep(200)
                ' Invoke runs the label update on the thread that owns Button1, so this loop can
                ' sleep off the UI thread.
                Button1.Invoke(New D_UpdLabel5(AddressOf UpdLabel5), GetLastDataStr())
            End While
        End If
    End Sub

    Private Function GetLastDataStr()
        Dim Last As Long
        ' Clamps the index to DataCntMax once the count runs past it; otherwise DataCnt - 1 is the
        ' newest sample.
        If DataCnt > DataCntMax Then
            Last = DataCntMax
        Else
            Last = DataCnt - 1
        End If

        ' Each value is right-aligned in 9 characters; the detector mode picks which three arrays
        ' are shown.
        If pmode = 1 Or pmode = 2 Or pmode = 5 Then
            Return String.Format("{0,9}{1,9}{2,9}", DarkDataRead(Last), UVDataRead(Last), VisDataRead(Last))
        ElseIf pmode = 6 Then
            Return String.Format("{0,9}{1,9}{2,9}", DarkDataRead(Last), UVDataRead(Last), VisDataRead(Last))
        ElseIf pmode = 3 Or pmode = 4 Then
            Return String.Format("{0,9}{1,9}{2,9}", ECDataRead(Last), ECTempDataRead(Last), ECAbsoluteDataRead(Last))
        ElseIf pmode = 7 Or pmode = 8 Or pmode = 9 Then
            Return String.Format("{0,9}{1,9}{2,9}", ECDataRead(Last), UVDataRead(Last), VisDataRead(Last))
        ElseIf pmode = 10 Then
            Return String.Format("{0,9}{1,9}{2,9}", ECDataRead(Last), UVDataRead(Last), VisDataRead(Last))
        End If
        ' Any mode not listed above gives "err".
        Return "err"
    End Function

    'ラベルが移動したら消去 = 再描画
    Private Sub Label4_MouseMove(sender As Object, e As MouseEventArgs) Handles Label4.MouseMove
        Label4.Refresh()
    End Sub
    Private Sub FormMainHPLC_MouseMove(sender As Object, e As MouseEventArgs)
        Label4.Refresh()
    End Sub
End Class
