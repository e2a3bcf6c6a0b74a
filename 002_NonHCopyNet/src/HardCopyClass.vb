' Captures the whole screen or only the active window by simulating PrintScreen key presses, then
' prints the bitmap that lands on the clipboard on one page. Each public overload leads to the
' six-argument HardCopy, which triggers the capture and passes the image to PicturePrint.
' PicturePrint scales the image and margins, stores them in fields and calls Print. The PrintPage
' handler then reads those fields to draw, so they must be set before Print runs.
Option Explicit On 
Option Strict On

Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms

Public Class HardCopyClass


    ''' <summary>
    ''' These are virtual-key codes and keybd_event flags. Every simulated event carries the
    ''' extended-key flag, and key releases add KEYEVENTF_KEYUP.
    ''' </summary>
    Const VK_SNAPSHOT As Integer = &H2C 'PrintScreen?L?[
    Const VK_LMENU As Integer = &HA4 'ALT?L?[
    Const KEYEVENTF_KEYUP As Integer = &H2 'Key?I?t
    Const KEYEVENTF_EXTENDEDKEY As Integer = &H1

    Private Declare Sub keybd_event Lib "user32.dll" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)


    '?v?????s????bmpPrint
    Dim bmpPrint As Bitmap
    '?I?????o?[?????[?????o?[

    Dim lngHeight As Double
    Dim lngWidth As Double

    Dim lngHZoom As Single
    Dim lngWZoom As Single

    '?????????????}???|?[?g
    Dim lngYWidth As Double
    Dim lngYHeight As Double

    Dim lngYLeft As Double
    Dim lngYTop As Double
    Dim lngYRight As Double
    Dim lngYBottom As Double


    ''' <summary>
    ''' The shorter overloads use a new default PrintDocument and a margin of 10 on every side.
    ''' </summary>
    Public Sub HardCopy(ByVal blnTargetWin As Boolean)
        Call HardCopy(blnTargetWin, Nothing, 10, 10, 10, 10)
    End Sub

    Public Sub HardCopy(ByVal blnTargetWin As Boolean, ByVal objPrinter As PrintDocument)
        HardCopy(blnTargetWin, objPrinter, 10, 10, 10, 10)
    End Sub

    Public Sub HardCopy(ByVal blnTargetWin As Boolean, ByVal objPrinter As PrintDocument, ByVal lngYohakuLeft As Long, ByVal lngYohakuTop As Long, ByVal lngYohakuRight As Long, ByVal lngYohakuBottom As Long)

        ' The clipboard is cleared first, so ContainsImage below can only be true for the new
        ' capture.
        Call Application.DoEvents()
        '????????????N???A
        Call Clipboard.Clear()

        Select Case blnTargetWin
            Case True
                '???A?N?e?B?u???????????????L?f с?????????B?S
                '??A???????t?r??R?s????

                ''ALT + PrintScrn???????C?x???g????????
                ''PrintScreen?L?[?????????R?s?[
                ' *?c?????????????v???O???????t???????????????`????B

                '???s???????y?A????????`
                Call keybd_event(VK_LMENU, 86, KEYEVENTF_EXTENDEDKEY, 0)
                ' With Left Alt held down while PrintScreen is pressed, Windows copies only the
                ' active window instead of the whole screen.
                Call keybd_event(VK_SNAPSHOT, 121, KEYEVENTF_EXTENDEDKEY, 0)

                '?C?x???g??????????D???v?????C???A??????????????????????B
                Call Application.DoEvents()
                ' Pausing and pumping messages gives Windows time to put the image on the
                ' clipboard before the keys are released. The keys are then released in reverse
                ' order.
                System.Threading.Thread.Sleep(250)
                Call Application.DoEvents()
                System.Threading.Thread.Sleep(250)
                Call Application.DoEvents()

                Call keybd_event(VK_SNAPSHOT, 121, KEYEVENTF_EXTENDEDKEY Or KEYEVENTF_KEYUP, 0)
                Call keybd_event(VK_LMENU, 86, KEYEVENTF_EXTENDEDKEY Or KEYEVENTF_KEYUP, 0)
            Case Else
                '?S???_???t?r?[??R?s?[????
                '?L?[???P?C?x???g???v??????????????????X???B
                Call keybd_event(VK_SNAPSHOT, 121, KEYEVENTF_EXTENDEDKEY, 0)
                Call keybd_event(VK_SNAPSHOT, 121, KEYEVENTF_EXTENDEDKEY Or KEYEVENTF_KEYUP, 0)
        End Select

        Call Application.DoEvents()

        ' If no image reached the clipboard, nothing is printed and no error is raised; a captured
        ' bitmap is disposed of once printed.
        If Clipboard.ContainsImage = True Then
            Using bmp As Bitmap = CType(Clipboard.GetData(DataFormats.Bitmap), Bitmap)
                Call PicturePrint(bmp, objPrinter, lngYohakuLeft, lngYohakuTop, lngYohakuRight, lngYohakuBottom)          '??i???t??????v?????
            End Using
        End If

    End Sub

    '?v???y???s??bmp???E?P???P?s????
    Private Sub PicturePrint(ByVal bmp As Bitmap, Optional ByVal objPrinter As PrintDocument = Nothing, Optional ByVal lngYohakuLeft As Long = 10, Optional ByVal lngYohakuTop As Long = 10, Optional ByVal lngYohakuRight As Long = 10, Optional ByVal lngYohakuBottom As Long = 10)
        '??????????????????
        If objPrinter Is Nothing Then objPrinter = New PrintDocument()
        '???{?̂̂??T?C?Y?i?E?P?P?s?N?Z???j
        lngHeight = bmp.Height * 10 / 2.54
        ' The factor 10/2.54 converts millimetres to hundredths of an inch, the unit of page
        ' Bounds, so each pixel and each margin unit counts as one millimetre. For example, 800
        ' pixels becomes about 3149.6.
        lngWidth = bmp.Width * 10 / 2.54

        '?y??j?i?y?b?g???????̂Ö???y?????????A???T????y?]??
        lngYLeft = lngYohakuLeft * 10 / 2.54
        lngYTop = lngYohakuTop * 10 / 2.54
        lngYRight = lngYohakuRight * 10 / 2.54
        lngYBottom = lngYohakuBottom * 10 / 2.54

        lngYWidth = lngYLeft + lngYRight
        lngYHeight = lngYTop + lngYBottom

        '?t?H???c????????????c?v??y?k?????
        If (lngHeight > (objPrinter.DefaultPageSettings.Bounds.Height - lngYHeight)) _
          Or (lngWidth > (objPrinter.DefaultPageSettings.Bounds.Width - lngYWidth)) Then

            ' Each ratio is the space left after margins divided by the image size. For an 800x600
            ' image with margins of 10 on an 850x1100 page, the height ratio is about 0.432 and
            ' the width ratio about 0.245.
            lngHZoom = CSng((objPrinter.DefaultPageSettings.Bounds.Height - lngYHeight) / lngHeight)
            lngWZoom = CSng((objPrinter.DefaultPageSettings.Bounds.Width - lngYWidth) / lngWidth)

            ' The smaller ratio scales both sides, which keeps the aspect ratio. In the example
            ' above, the result is about 771 wide by 578 high.
            If (lngHZoom < lngWZoom) Then
                lngHeight *= lngHZoom
                lngWidth *= lngHZoom
            Else
                lngHeight *= lngWZoom
                lngWidth *= lngWZoom
            End If

        Else
            '?k????K?v?Ȃ????ꍇ

        End If

        bmpPrint = bmp

        PrintDocument1 = objPrinter
        '??????Z???p??O???[????????
        PrintDocument1.PrintController = New StandardPrintController()
        '??v?????????v???????N
        PrintDocument1.Print()

    End Sub

    Private WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' The image is drawn at the converted left and top margins with its scaled size, and
        ' printing always stops after one page.
        e.Graphics.DrawImage(bmpPrint, New Rectangle(CInt(lngYLeft), CInt(lngYTop), CInt(lngWidth), CInt(lngHeight)))
        e.HasMorePages = False

    End Sub

End Class
