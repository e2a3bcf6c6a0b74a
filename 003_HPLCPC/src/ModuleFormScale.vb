''' <summary>
''' Scales a form and its controls from a fixed design size to the width of the primary screen.
''' FormSizeGet works out the ratio lngW and the target form size and stores them in module-level
''' fields. FormControlReSize then applies them, so it must run after FormSizeGet.
''' FormControlReSize2 rescales from the last stored screen width to the current one.
''' FormControlReSizeMain2 does the same for the smaller main layout, whose base width
''' FormSizeGetMain sets first. Every resize multiplies the current bounds and font sizes, so each
''' call builds on the one before it.
''' </summary>
Module ModuleFormScale

    '--- フォーム比率(全体粒度設定用) ---
    Public lngW As Single
    Public lngWidth As Long
    Public lngHeight As Long
    Public lngWidthForm As Long
    Public lngHeightForm As Long
    ''' <summary>
    ''' Design size that control positions and fonts are laid out for; only the width ratio drives
    ''' scaling, and the height is derived from it to keep 1280:740.
    ''' </summary>
    Public Const lngWidthOrg As Long = 1280
    Public Const lngHeightOrg As Long = 740
    Public initScreenOrientation As ScreenOrientation

    '--- フォーム比率(メイン画面用) ---
    Public lngWMain As Single
    Public lngWidthMain As Long
    Public lngHeightMain As Long
    Public lngWidthFormMain As Long
    Public lngHeightFormMain As Long
    ''' <summary>
    ''' Design size of the main layout; FormControlReSizeMain2 never lets the main form grow wider
    ''' than 987.
    ''' </summary>
    Public Const lngWidthOrgMain As Long = 987
    Public Const lngHeightOrgMain As Long = 503

    ''' <summary>
    ''' Returns False and fixes the form at 1280x740 when the screen is at least 1280 wide, so no
    ''' scaling is needed. Otherwise it returns True with lngWidthForm and lngHeightForm set, but
    ''' leaves the form itself untouched. Example: a 1024-wide screen gives lngW 0.8 and a height of
    ''' 1024*740/1280 = 592.
    ''' </summary>
    Function FormSizeGet(ByVal frmName As Form) As Boolean
        lngHeight = Screen.PrimaryScreen.Bounds.Height
        lngWidth = Screen.PrimaryScreen.Bounds.Width
        s_LogKado("画面サイズ 幅[" & lngWidth & "] 高さ[" & lngHeight & "]", 3)

        lngW = lngWidth / lngWidthOrg
        s_LogKado("画面サイズ 比率[" & lngW & "]", 3)

        If lngW >= 1 Then
            frmName.Size = New Size(lngWidthOrg, lngHeightOrg)
            Return False
        Else
            lngWidthForm = lngWidth
            lngHeightForm = lngWidth * lngHeightOrg / lngWidthOrg

            ' フォームを補正
            If lngW < 0.7 Then
                ' Screens narrower than 896 pixels (ratio below 0.7) get 20 extra pixels of
                ' height.
                lngHeightForm = lngHeightForm + 20
            End If
            s_LogKado("フォームサイズ 幅[" & lngWidthForm & "] 高さ[" & lngHeightForm & "]", 3)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Ignores the form and always returns True; it sets lngWidthMain, which FormControlReSizeMain2
    ''' divides by, so it must run first.
    ''' </summary>
    Function FormSizeGetMain(ByVal frmName As Form) As Boolean
        lngHeightMain = lngHeightOrgMain
        lngWidthMain = lngWidthOrgMain

        Return True
    End Function

    Sub FormControlReSize(ByVal frmName As Form)

        ' Any failing assignment, such as a control whose font cannot be set, is skipped and
        ' execution goes on with the next statement.
        On Error Resume Next
        Dim c As Control
        Dim d As Control

        ' The form takes the size computed by FormSizeGet and is then centered, with 30 pixels
        ' kept off the vertical space.
        frmName.Width = lngWidthForm
        frmName.Height = lngHeightForm

        ' Location 設定
        frmName.Location = New Point((lngWidth - lngWidthForm) / 2, (lngHeight - lngHeightForm - 30) / 2)

        For Each c In frmName.Controls

            ' Integer bounds multiplied by the Single ratio are rounded back on assignment, so
            ' rounding drift adds up over repeated calls.
            c.Left = c.Left * lngW
            c.Top = c.Top * lngW
            c.Width = c.Width * lngW
            c.Height = c.Height * lngW

            ' 縦長毎
            If c.Name = "Chart1" Then
                ' Chart1 is narrowed to 97% and shifted right by half the removed width so it
                ' stays centered; at width 500 it moves about 7 right and becomes 485 wide.
                c.Left = c.Left + (c.Width - c.Width * 0.97) / 2
                c.Width = c.Width * 0.97
            End If

            Dim fk As System.Drawing.Font = c.Font
            ' Top-level fonts shrink a further 15% beyond the bounds ratio, so at lngW 0.8 a 10 pt
            ' font becomes 6.8 pt; chart and nested fonts use lngW alone.
            c.Font = New System.Drawing.Font(fk.FontFamily, fk.Size * (lngW * 0.85), fk.Style, System.Drawing.GraphicsUnit.Point)

            If TypeOf c Is DataVisualization.Charting.Chart Then
                Dim chartCnt As DataVisualization.Charting.Chart
                chartCnt = CType(c, DataVisualization.Charting.Chart)

                ' Only the first chart area and first legend are rescaled; a chart without them
                ' raises an error that On Error Resume Next skips.
                fk = chartCnt.ChartAreas(0).AxisX.TitleFont
                chartCnt.ChartAreas(0).AxisX.TitleFont = New System.Drawing.Font(fk.FontFamily, fk.Size * lngW, fk.Style, System.Drawing.GraphicsUnit.Point)

                fk = chartCnt.ChartAreas(0).AxisY.TitleFont
                chartCnt.ChartAreas(0).AxisY.TitleFont = New System.Drawing.Font(fk.FontFamily, fk.Size * lngW, fk.Style, System.Drawing.GraphicsUnit.Point)
                fk = chartCnt.ChartAreas(0).AxisY2.TitleFont
                chartCnt.ChartAreas(0).AxisY2.TitleFont = New System.Drawing.Font(fk.FontFamily, fk.Size * lngW, fk.Style, System.Drawing.GraphicsUnit.Point)


                fk = chartCnt.Legends(0).Font
                chartCnt.Legends(0).Font = New System.Drawing.Font(fk.FontFamily, fk.Size * lngW, fk.Style, System.Drawing.GraphicsUnit.Point)

            End If

            If TypeOf c Is CheckBox Then
                ' The height is forced to 14 and the top moves by the difference, so the bottom
                ' edge stays where it was.
                c.Top = c.Top - (14 - c.Height)
                c.Height = 14
            End If

            ' Only one level of nesting is scaled; controls inside a child control keep their
            ' size.
            For Each d In c.Controls
                d.Left = d.Left * lngW
                d.Top = d.Top * lngW
                d.Width = d.Width * lngW
                d.Height = d.Height * lngW
                fk = d.Font
                d.Font = New System.Drawing.Font(fk.FontFamily, fk.Size * lngW, fk.Style, System.Drawing.GraphicsUnit.Point)

            Next d

        Next c

    End Sub

    ''' <summary>
    ''' Rescales an already scaled form when the screen width changes. lngW becomes the new width
    ''' divided by the width stored in lngWidth, and lngWidth is then replaced. Example: going from
    ''' 1024 to 1280 gives lngW 1.25.
    ''' </summary>
    Sub FormControlReSize2(ByVal frmName As Form)

        On Error Resume Next
        Dim c As Control
        Dim d As Control

        Dim h As Long = Screen.PrimaryScreen.Bounds.Height
        Dim w As Long = Screen.PrimaryScreen.Bounds.Width
        lngW = w / lngWidth

        lngWidthForm = w
        lngWidth = w
        lngHeightForm = w * lngHeightOrg / lngWidthOrg
        ' Widths of 640 or less get 20 extra pixels of height, and the form itself is always set
        ' 20 pixels taller than lngHeightForm.
        If lngWidthForm > 640 Then
        Else
            ' フォームを補正
            lngHeightForm = lngHeightForm + 20
        End If
        frmName.Width = lngWidthForm
        frmName.Height = lngHeightForm + 20

        ' Location 設定
        frmName.Location = New Point((w - lngWidthForm) / 2, (h - lngHeightForm - 30) / 2)

        For Each c In frmName.Controls
            c.Left = c.Left * lngW
            c.Top = c.Top * lngW
            c.Width = c.Width * lngW
            c.Height = c.Height * lngW

            ' 縦長毎
            If c.Name = "Chart1" Then
                c.Left = c.Left + (c.Width - c.Width * 0.97) / 2
                c.Width = c.Width * 0.97
            End If

            ' PictureBox1 is stretched one pixel upward, keeping its bottom edge.
            If c.Name = "PictureBox1" Then
                c.Top = c.Top - 1
                c.Height = c.Height + 1
            End If

            Dim fk As System.Drawing.Font = c.Font
            c.Font = New System.Drawing.Font(fk.FontFamily, fk.Size * lngW, fk.Style, System.Drawing.GraphicsUnit.Point)

            For Each d In c.Controls
                d.Left = d.Left * lngW
                d.Top = d.Top * lngW
                d.Width = d.Width * lngW
                d.Height = d.Height * lngW
                fk = d.Font
                d.Font = New System.Drawing.Font(fk.FontFamily, fk.Size * lngW, fk.Style, System.Drawing.GraphicsUnit.Point)
            Next d
        Next c

    End Sub

    ''' <summary>
    ''' The width is capped at the 987 design width, and the ratio is taken relative to lngWidthMain
    ''' from FormSizeGetMain or from the previous call. Example: an 800-wide screen gives lngWMain
    ''' of about 0.81 and a height of 800*503/987, about 408, plus 10 because the width is 800 or
    ''' less.
    ''' </summary>
    Sub FormControlReSizeMain2(ByVal frmName As Form)

        On Error Resume Next
        Dim c As Control
        Dim d As Control

        Dim h As Long = Screen.PrimaryScreen.Bounds.Height
        Dim w As Long = Screen.PrimaryScreen.Bounds.Width

        If w > lngWidthOrgMain Then
            h = lngHeightOrgMain
            w = lngWidthOrgMain
        End If
        lngWMain = w / lngWidthMain

        lngWidthFormMain = w
        lngWidthMain = w
        lngHeightFormMain = w * lngHeightOrgMain / lngWidthOrgMain
        If lngWidthFormMain > 800 Then
        Else
            '' フォームを補正
            lngHeightFormMain = lngHeightFormMain + 10
        End If

        frmName.Width = lngWidthFormMain
        frmName.Height = lngHeightFormMain
        ' Centering uses the real screen size, not the capped width.
        frmName.Location = New Point((Screen.PrimaryScreen.Bounds.Width - lngWidthFormMain) / 2, (Screen.PrimaryScreen.Bounds.Height - lngHeightFormMain - 30) / 2)

        For Each c In frmName.Controls
            c.Left = c.Left * lngWMain
            c.Top = c.Top * lngWMain
            c.Width = c.Width * lngWMain
            c.Height = c.Height * lngWMain

            Dim fk As System.Drawing.Font = c.Font
            c.Font = New System.Drawing.Font(fk.FontFamily, fk.Size * lngWMain, fk.Style, System.Drawing.GraphicsUnit.Point)

            For Each d In c.Controls
                d.Left = d.Left * lngWMain
                d.Top = d.Top * lngWMain
                d.Width = d.Width * lngWMain
                d.Height = d.Height * lngWMain
                fk = d.Font
                d.Font = New System.Drawing.Font(fk.FontFamily, fk.Size * lngWMain, fk.Style, System.Drawing.GraphicsUnit.Point)
            Next d
        Next c

    End Sub

    ''' <summary>
    ''' Centers the form at its current size, keeping 30 pixels off the vertical space as the resize
    ''' routines do.
    ''' </summary>
    Sub FormLocationSet(ByVal frmName As Form)
        Dim w As Long = Screen.PrimaryScreen.Bounds.Width
        Dim h As Long = Screen.PrimaryScreen.Bounds.Height
        frmName.Location = New Point((w - frmName.Width) / 2, (h - frmName.Height - 30) / 2)
    End Sub

End Module
