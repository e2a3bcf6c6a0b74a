' Holds the serial port settings, receive and send buffers, sequence flags and mode codes as
' module-level globals shared across the program. Nothing in this module opens the port or changes
' the buffers itself, so every reader and writer depends on the others keeping these values
' consistent.
Imports System.Threading

Module ModuleSerial

    '--- シリアル設定情報 ---
    Public PortName As String			   		'ポート名
    Public PortSpeed As Integer		        '速度[bps]
    Public PortDataBits As Integer	    	'データビット
    Public PortStopBits As Integer	    	'ストップビット
    Public PortParity As Integer  			'パリティーチェック

    '--- 受信関係(COMポートに渡す) ---
    Public Const MAX_LEN As Integer = 140
    Public Const MAX_MSG As Integer = 140
    ''' <summary>
    ''' With an upper bound of MAX_MSG, each array has 141 elements, indexed 0 to 140.
    ''' </summary>
    Public RecvMsg(MAX_MSG) As Byte					            '受信データ本体
    Public RecvMsgStr(MAX_MSG) As String					        '受信データ本体(表示用文字列)
    Public RecvMsgStrWork As String								 '受信データ本体(分割文字列)
    ''' <summary>
    ''' Starts at MAX_LEN, the last index of the receive buffer.
    ''' </summary>
    Public RecvEPos As Integer = MAX_LEN			            '受信データ本体バッファ最終受信位置
    Public RecvLen As Integer						            '受信データ本体長

    '--- 受信関係(COMポートからhplcApp) ---
    Public PortRecvData As String      			            'COMポート受信データ

    '--- シーケンス制御 ---
    Public RecvFlg As Integer			  				    '電文受信フラグ
    Public SendFlg As Integer			 				    '電文送信フラグ
    ''' <summary>
    ''' These are named mutexes, so the lock is shared with any process that opens the same name.
    ''' </summary>
    Public mtxSendFlg As New Threading.Mutex(False, "SendFlg")     '送信フラグ
    Public mtxSendFlgSim As New Threading.Mutex(False, "SendFlgSim")     '送信フラグ(シミュレータ用)
    Public ResFlg As Integer                                    '応答受信フラグ
    Public ContinuousFlg As Integer                             '連続測定フラグ
    Public pmode As Integer = 0

    '--- 分割受信 ---
    Public RecvRPos As Integer			  				    'リングバッファ読込位置
    Public RecvWPos As Integer			  				    'リングバッファ書込位置

    '--- 送信関係 ---
    Public sSendBuf As String 			  				    '送信バッファ
    Public sSendCnt As Integer 			  				    '送信長

    Public sPortDsr As Boolean  'ＤＳＲ状態
    Public sPortCsr As Boolean  'ＣＳＲ状態
    '--- hplcLib IF ---
    Public Const MODE_SINGLE_L As Integer = 1
    Public Const MODE_DOUBLE_L As Integer = 2
    Public Const MODE_SINGLE_EC As Integer = 3
    Public Const MODE_DOUBLE_EC As Integer = 4
    Public Const MODE_SINGLE_UVIR As Integer = 5
    Public Const MODE_DOUBLE_UVIR As Integer = 6
    Public Const MODE_SINGLE_UVVISEC As Integer = 7
    Public Const MODE_SINGLE_UVIREC As Integer = 8
    Public Const MODE_DOUBLE_UVVISEC As Integer = 9
    Public Const MODE_DOUBLE_UVIREC As Integer = 10
    Public Const DIP_SW_ERR As Integer = 100

End Module
