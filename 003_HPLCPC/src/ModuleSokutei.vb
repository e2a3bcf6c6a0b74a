''' <summary>
''' Holds measurement data and measurement status as Public module-level fields, so any code in the
''' project reads and writes them directly. The Double arrays come in three groups: current values,
''' a parallel Read set, and a Std Read set for UV, Vis and EC only. Status changes go through
''' UpdateSokuteiState, which sets SokuteiState and, with debug logging on, sends a text label to
''' s_LogKado.
''' </summary>
Module ModuleSokutei

#Region "測定データ"
    '=====================================================
    ' 測定データ
    '=====================================================
    Public DarkData(10) As Double
    ''' <summary>
    ''' With an upper bound of 10, each array in this region has 11 elements, indexed 0 through 10.
    ''' </summary>
    Public UVData(10) As Double
    Public VisData(10) As Double
    Public ECData(10) As Double
    Public ECTempData(10) As Double
    Public ECAbsoluteData(10) As Double

    ''' <summary>
    ''' These Read arrays are separate objects from the six arrays above, so writing to one set
    ''' leaves the other unchanged.
    ''' </summary>
    Public DarkDataRead(10) As Double
    Public UVDataRead(10) As Double
    Public VisDataRead(10) As Double
    Public ECDataRead(10) As Double
    Public ECTempDataRead(10) As Double
    Public ECAbsoluteDataRead(10) As Double

    ''' <summary>
    ''' Only UV, Vis and EC have a Std counterpart; this group has no dark or temperature array.
    ''' </summary>
    Public StdUVDataRead(10) As Double
    Public StdVisDataRead(10) As Double
    Public StdECDataRead(10) As Double

    Public DIflg As Boolean = False
    Public ADovercnt As Integer = 0

#End Region

#Region "測定状態"
    '========================================================================
    ' 測定状態
    ' 0:未接続
    ' 1:通信開始
    ' 2:パラメータ送信中
    ' 3:パラメータ送信済
    ' 4:グラフ表示開始
    ' 5:測定開始
    ' 6:測定終了
    ' 7:エラー停止
    ' 8:測定停止
    ' 9:ポート終了
    ' 10:リターン電文送信中
    ' 11:書込電文送信中
    ' 12:スピードテーブル送信中
    ' 13:ECパラメータ送信中
    '========================================================================
    '測定状態
    Public SokuteiState As Integer
    Public DataCnt As Integer
    Public DataCntMax As Integer
    Public SokuteiCnt As Integer
    Public Const DataRcvInterval As Integer = 200

    ''' <summary>
    ''' Stores the state first and always, even with debug logging off. Values outside 0 to 13 are
    ''' stored as given and logged as 99.
    ''' </summary>
    Public Sub UpdateSokuteiState(ByVal s As Integer)
        Dim st As String = ""

        SokuteiState = s

        If fDebugLogFlg Then
            Select Case s
                Case 0
                    st = " 0:未接続"
                Case 1
                    st = " 1:通信開始"
                Case 2
                    st = " 2:パラメータ送信中"
                Case 3
                    st = " 3:パラメータ送信済"
                Case 4
                    st = " 4:グラフ表示開始"
                Case 5
                    st = " 5:測定開始"
                Case 6
                    st = " 6:測定終了"
                Case 7
                    st = " 7:エラー停止"
                Case 8
                    st = " 8:測定停止"
                Case 9
                    st = " 9:終了"
                ' From 10 upward the label has no leading space, so every label starts with a
                ' two-character code: 5 gives " 5:測定開始", and 10 gives "10:リターン電文送信中".
                Case 10
                    st = "10:リターン電文送信中"
                Case 11
                    st = "11:書込電文送信中"
                Case 12
                    st = "12:スピードテーブル送信中"
                Case 13
                    st = "13:ECパラメータ送信中"
                Case Else
                    st = "99:未定義"
            End Select
            ' Level 2, so written only when fDebugLogLevel is 2 or more.
            Call s_LogKado("測定状態更新 " & st, 2)
        End If
    End Sub
#End Region

End Module
