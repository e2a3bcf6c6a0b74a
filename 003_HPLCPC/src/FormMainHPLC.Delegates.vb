' Declares part of the main form: Friend WithEvents fields for a group of labels, text boxes, a
' combo box and a button, plus private delegate types that each take one String, one Boolean or no
' argument and return nothing.
Partial Public Class FormMainHPLC
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "
    ''' <summary>
    ''' WithEvents lets a method in any part of this partial class handle these controls' events
    ''' through a Handles clause, and Friend opens the fields to the whole assembly.
    ''' </summary>
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Label_PCVer As System.Windows.Forms.Label
    Friend WithEvents Label_AnalyserVer As System.Windows.Forms.Label
#End Region

    ''' <summary>
    ''' Each delegate type fixes only a signature; this part creates no instance and binds no
    ''' target, so any Sub with the matching parameter list can be wrapped by it.
    ''' </summary>
    Private Delegate Sub D_CheckMAXAD(ByVal rData As String)
    Private Delegate Sub D_SetButton1Enabled(ByVal status As Boolean)
    Private Delegate Sub D_SetButton4Visible(ByVal stat As Boolean)
    Private Delegate Sub D_SetButton7Enabled(ByVal status As Boolean)
    Private Delegate Sub D_SetButtonShortPrimingEnabled(ByVal status As Boolean)
    Private Delegate Sub D_SetCmbBoxSpdTableEnabled(ByVal status As Boolean)
    Private Delegate Sub D_SetLabel3Text(ByVal str As String)
    Private Delegate Sub D_SetLabel4Visible(ByVal stat As Boolean)
    Private Delegate Sub D_SetSokuteiLabel4Visible(ByVal stat As Boolean)
    ''' <summary>
    ''' These two take no arguments, unlike all the other delegate types here.
    ''' </summary>
    Private Delegate Sub D_ShowPrimingEnd()
    Private Delegate Sub D_ShowShortPrimingEnd()
    ''' <summary>
    ''' The five UpdButton types share one Boolean signature but remain distinct delegate types.
    ''' </summary>
    Private Delegate Sub D_UpdButton1(ByVal flg As Boolean)
    Private Delegate Sub D_UpdButton2(ByVal flg As Boolean)
    Private Delegate Sub D_UpdButton3(ByVal flg As Boolean)
    Private Delegate Sub D_UpdButton31(ByVal flg As Boolean)
    Private Delegate Sub D_UpdButton4(ByVal flg As Boolean)
    Private Delegate Sub D_UpdDA(ByVal rData As String)
    Private Delegate Sub D_UpdLabel2(ByVal errcode As String)
    Private Delegate Sub D_UpdLabel4(ByVal errcode As String)
    Private Delegate Sub D_UpdLabel5(ByVal rData As String)

End Class
