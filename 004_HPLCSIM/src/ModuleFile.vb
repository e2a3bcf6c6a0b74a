' Keeps the HPLC simulator's run parameters in shared module variables and moves them between
' memory and the program's text files: the settings and parameter files, measurement CSV files,
' the speed table, the EC parameter line and a fixed-record ring-buffer error log. Settings are
' stored as one fixed-width line, cut by Shift_JIS byte offsets into padded strings. SetFlowCnt,
' SetFlowCntP2 and SetSokuteiTime then turn those strings into the integer point arrays that
' CheckParameter, GetMaxSokuteiTime and s_DataWrite work on. CheckParameter needs current arrays,
' and it refreshes the repeat values and fMaxSokuteiTime as it runs. s_LogErrInit has to run
' before s_LogErrR, because the log depends on the header record it creates. Most file routines
' trap their own errors, logging them or falling back to defaults rather than raising them to the
' caller.
Option Explicit On

Module ModuleFile
    '-----------------------------------------------------------------------------
    ' システム名   : GLP対応HPLCシミュレータ
    ' サブシステム名: ファイルアクセス関連data
    ' コンポーネント名: Module_File.vb
    '-----------------------------------------------------------------------------

    '-----------------------------------------------------------------------------
    '   定数/変数定義
    '-----------------------------------------------------------------------------
    '定数
    Public Const AllSokuteiPointNum As Integer = 14         'パラメータData項目数
    ''' <summary>
    ''' Arrays declared with (SokuteiPointNum) have 15 elements, indices 0 to 14, while the
    ''' fixed-width flow and time strings hold 14 slots, so index 14 is parsed from past the
    ''' string's end and comes out 0.
    ''' </summary>
    Public Const SokuteiPointNum As Integer = 14            '測定パラメータData項目数
    ''' <summary>
    ''' Upper bound in seconds for fMaxSokuteiTime, repeat time included; CheckParameter returns 5
    ''' when it is exceeded.
    ''' </summary>
    Public Const TOTAL_SOKUTEI_TIME_LIMIT As Integer = 2400 '測定時間上限
    ''' <summary>
    ''' Per-point flow bounds in μL/min; CheckParameter rejects a point above MAX_FLOWCNT or below
    ''' MIN_FLOWCNT with code 1 or 9.
    ''' </summary>
    Public Const MAX_FLOWCNT As Integer = 2000              '流量上限
    Public Const MIN_FLOWCNT As Integer = 0                 '流量下限
    ''' <summary>
    ''' Volume bounds in μL, the unit CheckParameter gets by dividing μL/min flows by 60 and
    ''' multiplying by seconds; totals at or above 10500 give codes 2 or 6, totals below 50 give
    ''' codes 10 or 11.
    ''' </summary>
    Public Const TOTAL_FLOW_VOLUME As Integer = 10500       '総流量上限
    Public Const MIN_FLOW_VOLUME As Integer = 50            '総流量下限
    ''' <summary>
    ''' SetLongTimeFlg sets fLongTimeFlg only when fMaxSokuteiTime is strictly greater than this
    ''' many seconds.
    ''' </summary>
    Public Const LONGTIME_THRESHOLD As Integer = 1200       'タイムアウト時間閾値
    ''' <summary>
    ''' Sizes the speed table arrays and the second dimension of the standard step arrays, and fixes
    ''' how many flow lines and comment lines the speed table file has.
    ''' </summary>
    Public Const SPEED_TABLE_TYPE_NUM As Integer = 5        'スピードテーブルタイプ数
    ''' <summary>
    ''' Limit on P1 plus P2 at a single point in two-pump mode; a sum above it makes CheckParameter
    ''' return 8.
    ''' </summary>
    Public Const MAX_TOTAL_FLOWCNT As Integer = MAX_FLOWCNT 'リピート最大流量
    Public Const MISSING_DATA_NUM As Integer = 4            '欠測日数
    ''' <summary>
    ''' CheckParameter converts both detector limit strings with CDbl and returns 13 when either is
    ''' greater than this value.
    ''' </summary>
    Public Const DET_VAL_LIMIT As Integer = 33              '検出器値上下限値上保護
    '変数
    Public fSampleName As String        'サンプル名称
    ''' <summary>
    ''' The four name fields stay padded: s_SetteiRead fills each from 44 Shift_JIS bytes and
    ''' s_SetteiWrite writes them back without padding, so each must keep a 44-byte width.
    ''' </summary>
    Public fColumnName As String        'カラム名称
    ''' <summary>
    ''' Holds 14 six-digit slots (84 characters), one per point; SetFlowCnt and SetFlowCntP2 parse
    ''' them into the integer arrays.
    ''' </summary>
    Public fFlowCntStr As String        'P1流量String
    Public fFlowCntStrP2 As String      'P2流量String
    ''' <summary>
    ''' Holds 14 four-digit second values (56 characters), which SetSokuteiTime parses into
    ''' fSokuteiTime.
    ''' </summary>
    Public fSokuteiTimeStr As String    '測定時間String
    Public fAveCntStr As String         '平均化回数String
    Public fLogFlgStr As String         'ログフラグString
    Public fComPortStr As String        'COMポートString
    Public fMaxDetVolStr As String      '最大検出量String
    Public fMinDetVolStr As String      '最小検出量String
    Public fEluentName As String        '溶離液名称
    Public fEluentNameP2 As String      'P2溶離液
    Public fRepeatNumStr As String      '漸増(漸減)モード
    ''' <summary>
    ''' Filled from the strings by SetFlowCnt, SetFlowCntP2 and SetSokuteiTime; CheckParameter and
    ''' s_DataWrite read them by index.
    ''' </summary>
    Public fFlowCnt(SokuteiPointNum) As Integer      'P1流量(μL/min)
    Public fFlowCntP2(SokuteiPointNum) As Integer    'P2流量(μL/min)
    Public fSokuteiTime(SokuteiPointNum) As Integer  '測定時間(sec)
    ''' <summary>
    ''' End time of the last used point plus the repeat extension, as returned by GetMaxSokuteiTime.
    ''' </summary>
    Public fMaxSokuteiTime As Integer   '測定時間(sec)
    Public fAveCnt As Integer           '平均化回数
    Public fLogFlg As Boolean           'ログフラグ
    Public fComPort As Integer          'COMポート
    ''' <summary>
    ''' SetRepeatParam copies these from the last point with a nonzero time when the repeat count is
    ''' above 1, and zeroes them otherwise.
    ''' </summary>
    Public fRepeatFlowCnt As Integer     '繰り返しP1流量
    Public fRepeatFlowCntP2 As Integer   '繰り返しP2流量
    Public fRepeatSokuteiTime As Integer '繰り返し測定時間
    Public fNoticeMsgFlg As Boolean      'メッセージ有無フラグ
    Public fLongTimeFlg As Integer       '長時間測定有無フラグ
    Public fSpdTableNo As Short          'スピードテーブル番号
    ''' <summary>
    ''' Each flow string is 18 digits, three 6-digit fields for minimum, start and maximum flow, as
    ''' CheckSpdTable reads them.
    ''' </summary>
    Public fSpdTableFlowStr(SPEED_TABLE_TYPE_NUM - 1) As String 'スピードテーブルP1流量
    Public fSpdTableCommentStr(SPEED_TABLE_TYPE_NUM - 1) As String 'スピードテーブルコメント
    Public fECParameterStr As String     'EC測定パラメータ
    ''' <summary>
    ''' Set by Set2PmodePumpFlg from whether either flow string is all zeros; CheckParameter skips
    ''' the P1 minimum-volume check when it is 2 and the P2 check when it is 1.
    ''' </summary>
    Public f2PmodePumpFlg As Integer     '2P選択時パラメータ設定フラグ(0:設定済、1:P1未設定、2:P2未設定、3:P1-P2未設定)
    Public fAnalyserVer As String        '分析機ファームバージョン

    '標準パラメータ/測定取込データLocal定数
    Private Const STEP_NUM As Integer = 8                '最大ステップ数
    '標準パラメータLocal変数
    Public stdSampleName As String              '標準サンプル名称
    Public stdColumnName As String              '標準サンプルカラム名称
    Public stdEluentName As String              '標準溶離液名称
    Public stdEluentNameP2 As String            '標準P2溶離液名称
    Public stdFlowCnt As Integer                '標準P1流量
    Public stdFlowCntStr As String              '標準P1流量文字列
    Public stdFlowCntStrP2 As String            '標準P2流量文字列
    Public stdSokuteiTimeStr As String          '標準測定時間文字列
    Public stdSokuteiTime As Integer            '標準測定時間(sec)
    Public stdDataCntMax As Integer             '標準測定Data数
    Public stdSokuteiState As String            '標準コード名<->分析機コード一覧より
    Public stdRepeatNum As String               '標準ステップ数繰り返し数
    ''' <summary>
    ''' s_LDataRead fills only column 0 of these arrays, one row per step line of the data file.
    ''' </summary>
    Public stdStepFlowCnt(STEP_NUM - 1, SPEED_TABLE_TYPE_NUM - 1) As Integer           '各step開始流量
    Public stdStepFlowCntP2(STEP_NUM - 1, SPEED_TABLE_TYPE_NUM - 1) As Integer         '各step開始流量
    Public stdStepSokuteiTime(STEP_NUM - 1, SPEED_TABLE_TYPE_NUM - 1) As Integer       '各step測定時間
    Public stdStepFlg As Boolean                'ステップ測定Data
    Public stdRepeatFlg As Boolean              '一定流量測定Data

    ''' <summary>
    ''' The field widths add up to 64 characters (20+4+38+2), the record length that s_LogErrR and
    ''' s_LogErrInit pass to FileOpen; the trailing CR/LF lets each record show as a text line.
    ''' </summary>
    Public Structure errDataRec
        <VBFixedString(20)> Public sDateTime As String
        <VBFixedString(4)> Public sCode As String
        <VBFixedString(38)> Public sErr As String
        <VBFixedString(2)> Public sCrLf As String
    End Structure
    ''' <summary>
    ''' Scratch record that s_LogErrR fills and writes for every logged entry.
    ''' </summary>
    Public errd As errDataRec
    Public Const errFName As String = "\Err_Data.txt"
    ''' <summary>
    ''' Ring-buffer header stored in record 1 of the log, also 64 characters: four 5-digit
    ''' positions, 42 padding characters and CR/LF.
    ''' </summary>
    Public Structure errHeadRec
        <VBFixedString(5)> Public sStartp As String
        <VBFixedString(5)> Public sEndp As String
        <VBFixedString(5)> Public sReadp As String
        <VBFixedString(5)> Public sWritep As String
        <VBFixedString(42)> Public sDummy As String
        <VBFixedString(2)> Public sCrLf As String
    End Structure
    ''' <summary>
    ''' In-memory copy of the header; s_LogErrR reads it from record 1, updates it and writes it
    ''' back after each entry.
    ''' </summary>
    Public errh As errHeadRec
    ''' <summary>
    ''' Log folder under the application directory; s_LogErrInit creates it when it is absent.
    ''' </summary>
    Public Const dataDName As String = "\Data"

    '-----------------------------------------------------------------------------
    '   処理概要：System Parameter設定ファイル読込み
    '   引数  ：なし
    '   戻り値：なし
    '   備考  ：
    '-----------------------------------------------------------------------------
    Public Sub s_SetteiRead()
        Dim stRBuf As String
        Dim FREE_FILE As Short
        Dim path As String
        Dim Loop_c As Integer
        '
        On Error GoTo Err_s_SetteiRead
        '
        stRBuf = ""
        ' The settings file sits next to the executable, and s_SetteiWrite uses the same path.
        path = My.Application.Info.DirectoryPath & "\HPLC_Settei.txt"
        FREE_FILE = FreeFile()
        FileOpen(FREE_FILE, path, OpenMode.Input)   '設定ファイルのオープン
        ' The whole line is read, so a comma or quote in a name stays part of the record.
        stRBuf = LineInput(FREE_FILE)                '読込み
        FileClose(FREE_FILE)
        '
        SetteiStringByteSplit(stRBuf) 'Settei扱い:1行バッファをLDB分割
        SetFlowCnt(fFlowCntStr) 'P1流量設定
        SetFlowCntP2(fFlowCntStrP2) 'P2流量設定
        SetSokuteiTime(fSokuteiTimeStr) '測定時間
        fMaxSokuteiTime = GetMaxSokuteiTime() '最大測定時間
        ' Val reads leading digits only, so "05" gives 5 and a blank field gives 0.
        fAveCnt = CInt(Val(fAveCntStr)) '平均化回数
        fComPort = CInt(Val(fComPortStr)) 'COMポート
        ' Any other value, a space included, leaves logging off.
        If fLogFlgStr = "1" Then
            fLogFlg = True
        Else
            fLogFlg = False
        End If                          'ログフラグ
        ' Once the arrays are filled, the repeat values and the two-pump flag can be derived;
        ' Set2PmodePumpFlg compares the raw flow strings, so those strings must still hold the
        ' file's text here.
        SetRepeatParam()
        Set2PmodePumpFlg()
Exit_s_SetteiRead:
        Exit Sub
        '
Err_s_SetteiRead:
        'File無し:Default値設定
        FileClose(FREE_FILE)
        ' Each name is padded to its 44-byte field: 7 + 37 characters here, 12 + 32 for the column
        ' name, and for the eluents one two-byte Shift_JIS character plus 42 spaces.
        fSampleName = "Sample1" & Space(37)
        fColumnName = "SampleColumn" & Space(32)
        fFlowCntStr = ""
        fFlowCntStrP2 = ""
        ' The strings take the field widths, 14 slots (84 and 56 characters); the arrays are
        ' cleared to index 14.
        For Loop_c = 0 To SokuteiPointNum
            fFlowCnt(Loop_c) = 0
            If Loop_c < SokuteiPointNum Then fFlowCntStr &= "000000"
            fFlowCntP2(Loop_c) = 0
            If Loop_c < SokuteiPointNum Then fFlowCntStrP2 &= "000000"
        Next
        fSokuteiTimeStr = ""
        For Loop_c = 0 To SokuteiPointNum
            fSokuteiTime(Loop_c) = 0
            If Loop_c < SokuteiPointNum Then fSokuteiTimeStr &= "0000"
        Next
        SetRepeatParam()
        ' The two-character forms match the widths s_SetteiWrite writes, so saving right after a
        ' fallback keeps the layout.
        fAveCntStr = "05"
        fAveCnt = 5
        fLogFlgStr = "1"
        fLogFlg = True
        fComPort = 1
        fComPortStr = "01"
        ' "32" is below DET_VAL_LIMIT, so the defaults pass CheckParameter's code-13 check.
        fMaxDetVolStr = "32"
        fMinDetVolStr = "00"
        fEluentName = "水" & Space(42)
        fEluentNameP2 = "水" & Space(42)
        fRepeatNumStr = "01"
        f2PmodePumpFlg = 0
        ' Resuming at the exit label returns normally, so the caller receives the defaults and
        ' sees no error.
        ModuleLog.s_LogKado("s_SetteiRead Error [" & Err.Number & "] [" & Err.Description & "]", 0)
        Resume Exit_s_SetteiRead
    End Sub
    '-----------------------------------------------------------------------------
    '   処理概要：System Parameter設定ファイル書込み
    '   引数  ：なし
    '   戻り値：なし
    '   備考  ：
    '-----------------------------------------------------------------------------
    Public Sub s_SetteiWrite()
        Dim stWriteBuf As String
        Dim FREE_FILE As Short
        Dim path As String
        '
        On Error GoTo Err_s_SetteiWrite
        '
        stWriteBuf = ""
        path = My.Application.Info.DirectoryPath & "\HPLC_Settei.txt"
        FREE_FILE = FreeFile()
        FileOpen(FREE_FILE, path, OpenMode.Output)
        stWriteBuf = fSampleName        'サンプル名称
        stWriteBuf &= fColumnName       'カラム名称
        stWriteBuf &= fEluentName       '溶離液名称
        stWriteBuf &= fEluentNameP2     'P2溶離液名称
        stWriteBuf &= fFlowCntStr       'P1流量
        stWriteBuf &= fFlowCntStrP2     'P2流量
        stWriteBuf &= fSokuteiTimeStr   '測定時間
        stWriteBuf &= fAveCntStr        '平均化回数
        If fLogFlg = True Then
            stWriteBuf &= "1"
        Else
            stWriteBuf &= "0"
        End If                          'ログフラグ
        ' Format "00" turns port 1 into "01"; only ports 0 to 99 keep the 2-character width.
        stWriteBuf &= Format(fComPort, "00")    'COMポート
        stWriteBuf &= fMaxDetVolStr     '最大検出量
        stWriteBuf &= fMinDetVolStr     '最小検出量
        stWriteBuf &= fRepeatNumStr     '漸増(漸減)モード
        ' PrintLine ends the line, and s_SetteiRead reads it back whole with LineInput.
        PrintLine(FREE_FILE, stWriteBuf)  '書込み
        '
        FileClose(FREE_FILE)
Exit_s_SetteiWrite:
        Exit Sub
        '
Err_s_SetteiWrite:
        ' On error the file is closed and the failure is only logged; the caller is not told.
        FileClose(FREE_FILE)
        ModuleLog.s_LogKado("s_SetteiWrite Error [" & Err.Number & "] [" & Err.Description & "]", 0)
        Resume Exit_s_SetteiWrite
    End Sub
    '-----------------------------------------------------------------------------
    '   処理概要：Parameter設定ファイル書込み
    '   引数  ：なし
    '   戻り値：なし
    '   備考  ：
    '-----------------------------------------------------------------------------
    Public Sub s_ParameterWrite()
        Dim stWriteBuf As String
        Dim FREE_FILE As Short
        Dim path As String
        '
        On Error GoTo Err_s_ParameterWrite
        '
        stWriteBuf = ""
        path = My.Application.Info.DirectoryPath & "\HPLC_SParameter.txt"
        FREE_FILE = FreeFile()
        FileOpen(FREE_FILE, path, OpenMode.Output)
        stWriteBuf = fSampleName        'サンプル名称
        stWriteBuf &= fColumnName       'カラム名称
        stWriteBuf &= fEluentName       '溶離液名称
        stWriteBuf &= fEluentNameP2     'P2溶離液名称
        stWriteBuf &= fFlowCntStr       'P1流量
        stWriteBuf &= fFlowCntStrP2     'P2流量
        stWriteBuf &= fSokuteiTimeStr   '測定時間
        ' Format "0000" gives 4 digits, for example 250 becomes "0250"; a value of 10000 or more
        ' takes 5 digits and shifts every later field.
        stWriteBuf &= Format(fRepeatFlowCnt, "0000")        '繰り返しP1流量
        stWriteBuf &= Format(fRepeatFlowCnt, "0000")        '繰り返しP1流量
        stWriteBuf &= Format(fRepeatFlowCntP2, "0000")      '繰り返しP2流量
        stWriteBuf &= Format(fRepeatFlowCntP2, "0000")      '繰り返しP2流量
        stWriteBuf &= "0000"
        stWriteBuf &= Format(fRepeatSokuteiTime, "0000")    '繰り返し測定時間
        stWriteBuf &= fAveCntStr   '平均化回数
        stWriteBuf &= fMaxDetVolStr     '最大検出量
        stWriteBuf &= fMinDetVolStr     '最小検出量
        stWriteBuf &= fRepeatNumStr     '漸増(漸減)モード
        PrintLine(FREE_FILE, stWriteBuf)  '書込み
        '
        FileClose(FREE_FILE)
Exit_s_ParameterWrite:
        Exit Sub
        '
Err_s_ParameterWrite:
        FileClose(FREE_FILE)
        ModuleLog.s_LogKado("s_ParameterWrite Error [" & Err.Number & "] [" & Err.Description & "]", 0)
        Resume Exit_s_ParameterWrite
    End Sub
    '-----------------------------------------------------------------------------
    '   処理概要：Parameter設定ファイル読込み
    '   引数  ：なし
    '   戻り値：なし
    '   備考  ：
    '-----------------------------------------------------------------------------
    Public Sub s_ParameterRead()
        Dim stRBuf As String
        Dim FREE_FILE As Short
        Dim path As String
        '
        On Error GoTo Err_s_ParameterRead
        '
        stRBuf = ""
        '
        path = My.Application.Info.DirectoryPath & "\HPLC_SParameter.txt"
        FREE_FILE = FreeFile()
        FileOpen(FREE_FILE, path, OpenMode.Input) 'Parameterファイルのオープン
        ' Input reads one delimited field and stops at a comma or the line end, whereas
        ' s_SetteiRead takes the whole line with LineInput.
        Input(FREE_FILE, stRBuf)                   '読込み
        FileClose(FREE_FILE)
        '
        ParamStringByteSplit(stRBuf) 'Parameter扱い:1行バッファをLDB分割 
        SetFlowCnt(fFlowCntStr) 'P1流量設定
        SetFlowCntP2(fFlowCntStrP2) 'P2流量設定
        SetSokuteiTime(fSokuteiTimeStr) '測定時間
        fMaxSokuteiTime = GetMaxSokuteiTime() '最大測定時間
        fAveCnt = CInt(Val(fAveCntStr)) '平均化回数
Exit_s_ParameterRead:
        Exit Sub
        '
Err_s_ParameterRead:
        FileClose(FREE_FILE)
        ModuleLog.s_LogKado("s_ParameterRead Error [" & Err.Number & "] [" & Err.Description & "]", 0)
        Resume Exit_s_ParameterRead
    End Sub
    '-----------------------------------------------------------------------------
    '   処理概要：測定data書込み
    '   引数  ：なし
    '   戻り値：なし
    '   備考  ：
    '-----------------------------------------------------------------------------
    Public Sub s_DataWrite(ByVal fName As String)
        Dim stWriteBuf As String
        Dim FREE_FILE As Short
        Dim step_c As Integer
        Dim Loop_c As Integer
        '
        On Error GoTo Err_s_DataWrite
        '
        stWriteBuf = ""
        FREE_FILE = FreeFile()
        FileOpen(FREE_FILE, fName, OpenMode.Output)
        ' Trim$ removes the padding spaces that the fixed-width names carry.
        PrintLine(FREE_FILE, "サンプル名称," & Trim$(fSampleName))              'サンプル名称
        PrintLine(FREE_FILE, "カラム名称," & Trim$(fColumnName))                'カラム名称
        PrintLine(FREE_FILE, "溶離液(P1)," & Trim$(fEluentName))    '溶離液名称
        PrintLine(FREE_FILE, "溶離液(P2)," & Trim$(fEluentNameP2))    '溶離液(P2)名称
        '----- 開始時パラメータ -----
        stWriteBuf = "ステップ,測定時間(Sec),P1流量(μL/min),P2流量(μL/min)"
        PrintLine(FREE_FILE, stWriteBuf)
        ' The step 0 row is the start point, index 0 of each array.
        stWriteBuf = "0," & fSokuteiTime(0).ToString & "," & fFlowCnt(0).ToString & _
                     "," & fFlowCntP2(0).ToString
        PrintLine(FREE_FILE, stWriteBuf)
        '----- パラメータ -----
        step_c = 1
        ' Odd indices 1, 3, ..., 13 become steps 1 to 7, so together with index 0 the table has 8
        ' rows; for example Loop_c 5 writes step 3.
        For Loop_c = 1 To SokuteiPointNum - 1 Step 2
            stWriteBuf = step_c.ToString & "," & fSokuteiTime(Loop_c).ToString & _
                           "," & fFlowCnt(Loop_c).ToString & _
                           "," & fFlowCntP2(Loop_c).ToString
            PrintLine(FREE_FILE, stWriteBuf)
            step_c += 1
        Next
        '----- 
        stWriteBuf = "延長回数,終了状態"
        PrintLine(FREE_FILE, stWriteBuf)
        ' Val drops leading zeros, so "01" is written as "1".
        stWriteBuf = Val(fRepeatNumStr).ToString & ","
        ' SokuteiState 7 is written as an error stop, 8 as a stop, and any other value as a normal
        ' end.
        If SokuteiState = 7 Then
            stWriteBuf &= "エラー測定停止"
        ElseIf SokuteiState = 8 Then
            stWriteBuf &= "測定停止"
        Else
            stWriteBuf &= "測定終了"
        End If
        PrintLine(FREE_FILE, stWriteBuf)
        '----- 測定data -----
        If (pmode = 1) Or (pmode = 2) Then
            ' pmode 1 or 2 writes the dark, UV and visible OD columns, and 3 or 4 writes
            ' conductivity, temperature and absolute value; any other pmode writes neither block.
            stWriteBuf = "ダーク測定OD値,ＵＶ測定OD値,可視測定OD値"
            PrintLine(FREE_FILE, stWriteBuf)
            ' Writes DataCnt rows, indices 0 to DataCnt − 1; when DataCnt is 0 only the header
            ' line is written.
            For Loop_c = 0 To DataCnt - 1 '測定Data数
                ' The "g" format gives the shortest general form of each value.
                stWriteBuf = DarkData(Loop_c).ToString("g")
                stWriteBuf &= ","
                stWriteBuf &= UVData(Loop_c).ToString("g")
                stWriteBuf &= ","
                stWriteBuf &= VisData(Loop_c).ToString("g")
                PrintLine(FREE_FILE, stWriteBuf)
            Next
        ElseIf (pmode = 3) Or (pmode = 4) Then
            stWriteBuf = "電気伝導度[μS/cm],温度[℃],測定データ絶対値"
            PrintLine(FREE_FILE, stWriteBuf)
            For Loop_c = 0 To DataCnt - 1 '測定Data数
                stWriteBuf = ECData(Loop_c).ToString("g")
                stWriteBuf &= ","
                stWriteBuf &= ECTempData(Loop_c).ToString("g")
                stWriteBuf &= ","
                stWriteBuf &= ECAbsoluteData(Loop_c).ToString("g")
                PrintLine(FREE_FILE, stWriteBuf)
            Next
        End If
        FileClose(FREE_FILE)
Exit_s_DataWrite:
        Exit Sub
        '
Err_s_DataWrite:
        FileClose(FREE_FILE)
        ModuleLog.s_LogKado("s_DataWrite Error [" & Err.Number & "] [" & Err.Description & "]", 0)
        Resume Exit_s_DataWrite
    End Sub
    '-----------------------------------------------------------------------------
    '   処理概要：エラーログの出力
    '   引数  ：なし
    '   戻り値：なし
    '   備考  ：
    '-----------------------------------------------------------------------------
    Public Function s_LogErrR(ByVal sErrCode As String) As String
        ' Returns the message for sErrCode. Except for codes 108 and 888, it also appends a
        ' timestamped entry to the ring-buffer log. On a file error the message is still returned.
        Dim path As String
        Dim iFNo As Short
        Dim sStartp As Integer    'ログ読込み開始位置
        Dim sEndp As Integer
        Dim sReadp As Integer
        Dim sWritep As Integer
        '
        On Error GoTo Err_s_LogErrR
        '
        Dim sErrMsg As String
        ' The log sits in the Data folder, which s_LogErrInit creates together with the header
        ' record.
        path = My.Application.Info.DirectoryPath & dataDName & errFName 'ログフォルダ内エラーログパス
        '
        '----------------- Δerr（エラーログ書込） -----------------
        Select Case Val(sErrCode)
            ' The Select tests Val of the code text, so "0401" matches 401, and a non-numeric code
            ' falls through to Case Else and is still logged.
            Case 1
                sErrMsg = "インジェクタレバーを下にして下さい"
            Case 2
                sErrMsg = "ポンプ原点エラー"
            Case 3
                sErrMsg = "パラメータエラー"
            Case 4
                sErrMsg = "吐出原点センサーON"
            Case 5
                sErrMsg = "吸引原点センサーOFF"
            Case 7
                sErrMsg = "メモリー書込みエラー"
            Case 10
                sErrMsg = "測定中インジェクタ操作有りエラー"
            Case 101
                sErrMsg = "送信タイムアウト"
            Case 102
                sErrMsg = "送信NAK応答エラー"
            Case 106
                sErrMsg = "検出器エラー（ダーク）"
            ' Code 108 returns its message at once, with no log entry.
            Case 108
                sErrMsg = "パラメータ計算中"
                Return sErrMsg
            Case 206
                sErrMsg = "検出器エラー（UV）"
            Case 306
                sErrMsg = "検出器エラー（Vis）"
            Case 401
                sErrMsg = "P1総吐出量が最大吐出量を超過しています"
            Case 402
                sErrMsg = "流量は1～2000μL/minにしてください"
            Case 403
                sErrMsg = "測定時間を正しく設定してください"
            Case 404
                sErrMsg = "P1流量を正しく設定してください"
            Case 405
                sErrMsg = "合計測定時間が制限を超過しています"
            Case 406
                sErrMsg = "スピードテーブルのデータが異常です"
            Case 407
                sErrMsg = "P2総吐出量が最大吐出量を超過しています"
            Case 408
                sErrMsg = "P2流量を正しく設定してください"
            Case 409
                sErrMsg = "ECパラメータ書式が異常です"
            Case 410
                sErrMsg = "ステップ内合計流量が制限超過しています"
            Case 411
                sErrMsg = "流量は0～2000μL/minにしてください"
            Case 412
                sErrMsg = "P1総吐出量が最小吐出量未満です"
            Case 413
                sErrMsg = "P2総吐出量が最小吐出量未満です"
            Case 414
                sErrMsg = "開始時流量を正しく設定してください"
            Case 415
                sErrMsg = "検出器上/下限値設定を確認してください"
            Case 888
                ' Code 888 counts calls in SokuteiCnt and is not logged; the message changes on
                ' the call where the count equals the repeat count. With fRepeatNumStr "03", for
                ' example, the first two calls return the suction message and the third returns
                ' the end message.
                SokuteiCnt += 1
                If SokuteiCnt = Val(fRepeatNumStr) Then
                    sErrMsg = "終了処理中です"
                Else
                    sErrMsg = "吸引中です"
                End If
                Return sErrMsg
            Case 501 'HPLCout.exe用(本番システム)
                sErrMsg = "DIP SW 設定エラー"
                ' pmode 100 matches none of the modes 1–4 tested in this module. For example,
                ' s_DataWrite then writes headers without data rows.
                pmode = 100 'ERROR
            Case Else
                sErrMsg = "未定義エラー"  'Debug用
        End Select
        '
        errd.sDateTime = Format(Now, "yyyy/MM/dd HH:mm:ss ") '日付時刻
        ' sCode and sErr have fixed widths of 4 and 38 characters in the record.
        errd.sCode = sErrCode                           'エラーコード
        errd.sErr = sErrMsg                              '詳細
        errd.sCrLf = vbCrLf
        '
        iFNo = FreeFile()
        ' A record length of 64 fits both structures; record 1 holds the header and entries use
        ' records 2 onward.
        FileOpen(iFNo, path, OpenMode.Random, , , 64) 'ログ書込
        FileGet(iFNo, errh, 1)              'S:読込み開始　E:読込み終了　R:次読込み位置　W:次書込み位置
        ' These conversions need the 5-digit header written by s_LogErrInit. Any error from here
        ' on ends the function without the entry, returning the message.
        sStartp = CInt(errh.sStartp)
        sEndp = CInt(errh.sEndp)
        sReadp = CInt(errh.sReadp)
        sWritep = CInt(errh.sWritep)
        ' Positions run from sStartp to sEndp (1 to 10000 for a new log), and position n is stored
        ' in record n + 1 because record 1 holds the header.
        FilePut(iFNo, errd, sWritep + 1)
        sWritep += 1
        ' Past sEndp the write position wraps: an entry at position 10000 goes to record 10001,
        ' and the next one goes to position 1, record 2.
        If sWritep > sEndp Then
            sWritep = sStartp
        End If
        errh.sWritep = Format(sWritep, "00000")
        ' When the write position reaches the read position, the next write would overwrite the
        ' oldest entry, so the read position moves one ahead and wraps the same way. For example,
        ' a new log that has taken 10000 entries has its write position back at 1, equal to read
        ' position 1, which then becomes 2.
        If sWritep = sReadp Then
            sReadp += 1
            If sReadp > sEndp Then
                sReadp = sStartp
            End If
            errh.sReadp = Format(sReadp, "00000")
        End If
        ' The header is saved last, after the entry, so its pointers include the record just
        ' written.
        FilePut(iFNo, errh, 1)
        FileClose(iFNo)
        '
        Return sErrMsg
Exit_s_LogErrR:
        Exit Function
Err_s_LogErrR:
        FileClose(iFNo)
        s_LogErrR = sErrMsg
        Resume Exit_s_LogErrR
    End Function
    '-----------------------------------------------------------------------------
    '   処理概要：エラーログの初期化
    '   引数  ：なし
    '   戻り値：なし
    '   備考  ：
    '-----------------------------------------------------------------------------
    Public Sub s_LogErrInit()
        Dim sBuf As String
        Dim path As String
        Dim ifno As Short
        '
        On Error GoTo Err_s_LogErrInit
        '
        '----------------- DataDir存在チェック -----------------
        path = My.Application.Info.DirectoryPath & dataDName
        ' Dir returns "" when nothing matches the path, which is taken to mean the folder is
        ' absent.
        sBuf = Dir(path, FileAttribute.Directory)
        If sBuf = "" Then 'dataDir 無し
            MkDir(path) 'ログ用ディレクトリ作成
        End If
        '----------------- エラーログ存在チェック -----------------
        path = My.Application.Info.DirectoryPath & dataDName & errFName
        sBuf = Dir(path, FileAttribute.Normal)
        If sBuf = "" Then 'エラーログ 無し
            ' Start 1, end 10000, and read and write both at 1 mark an empty ring; 10000 still
            ' fits the 5-digit fields.
            errh.sStartp = Format(1, "00000")
            errh.sEndp = Format(10000, "00000")
            errh.sReadp = Format(1, "00000")
            errh.sWritep = Format(1, "00000")
            ' The 42 spaces and the CR/LF fill the header out to the 64-character record.
            errh.sDummy = Space(42)
            errh.sCrLf = vbCrLf
            ifno = FreeFile()
            FileOpen(ifno, path, OpenMode.Random, , , 64) 'ログ書込
            FilePut(ifno, errh, 1)              'S:読込み開始　E:読込み終了　R:次読込み位置　W:次書込み位置
            FileClose(ifno)
        End If
Exit_s_LogErrInit:
        Exit Sub
' Errors end the routine without any log entry.
Err_s_LogErrInit:
        FileClose(ifno)
        Resume Exit_s_LogErrInit
    End Sub
    '-----------------------------------------------------------------------------
    '   処理概要：Byte指定でStringを切り出す
    '   引数  ：文字列、切り出し位置、長さ
    '   戻り値：Byte指定後の文字列
    '   備考  ：欠けたJapanese文字は半角スペースで補う
    '-----------------------------------------------------------------------------
    Public Function SubstringByte(ByVal readBuf As String, ByVal scol As Integer, ByVal clen As Integer) As String
        Dim sjisEnc As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
        Dim bSjis() As Byte = sjisEnc.GetBytes(readBuf)
        Dim readBufLen As Integer = bSjis.Length

        ' An offset at or past the end gives ""; for example 10 bytes with scol 10.
        If readBufLen < scol + 1 Then
            Return ""
        End If
        ' A range that runs past the end is shortened: 10 bytes, scol 8 and clen 5 give clen 2.
        If readBufLen < scol + clen Then
            clen = readBufLen - scol
        End If
        Dim str As String = sjisEnc.GetString(bSjis, scol, clen)

        ' Decoding bytes 0 to scol finds the character that holds byte scol; if it differs from
        ' str's first character, byte scol was the second half of a double-byte character. In "あb"
        ' with scol 1, for example, strF decodes to "あ" while str begins with the stray half, so
        ' that half is removed.
        Dim strF As String = sjisEnc.GetString(bSjis, 0, scol + 1)
        Dim cF As Char = readBuf.Chars(strF.Length - 1)

        If 0 < str.Length AndAlso cF <> str.Chars(0) Then
            str = str.Substring(1) 'Remove the first character
            str &= " " 'add a space
        End If

        ' The same test at the far edge: the character holding the last byte, scol + clen − 1, is
        ' compared with str's last character, and a mismatch means that byte began a double-byte
        ' character that the range cuts.
        Dim strL As String = sjisEnc.GetString(bSjis, 0, scol + clen)
        Dim cL As Char = readBuf.Chars(strL.Length - 1)

        If 0 < str.Length AndAlso cL <> str.Chars(str.Length - 1) Then
            str = str.Substring(0, str.Length - 1) 'Remove the last character
            str &= " " 'add a space
        End If
        Return str
    End Function
    '-----------------------------------------------------------------------------
    '   処理概要：1行バッファをLDB分割 Setteiファイル扱い
    '   引数  ：文字列
    '   戻り値：なし
    '   備考  ：
    '-----------------------------------------------------------------------------
    Private Sub SetteiStringByteSplit(ByVal readBuf As String)

        Dim sjisEnc As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
        Dim bSjis() As Byte = sjisEnc.GetBytes(readBuf)

        ' The offsets are 0, 44, 88 and 132 for the names, 176 and 260 for the flows, 344 for the
        ' times, and 400 to 410 for the short fields, ending at byte 411.
        fSampleName = sjisEnc.GetString(bSjis, 0, 44)      'サンプル名称
        fColumnName = sjisEnc.GetString(bSjis, 44, 44)     'カラム名称
        fEluentName = sjisEnc.GetString(bSjis, 88, 44)     '溶離液名称
        fEluentNameP2 = sjisEnc.GetString(bSjis, 132, 44)  'P2溶離液名称
        fFlowCntStr = sjisEnc.GetString(bSjis, 176, 84)    'P1流量
        fFlowCntStrP2 = sjisEnc.GetString(bSjis, 260, 84)  'P2流量
        fSokuteiTimeStr = sjisEnc.GetString(bSjis, 344, 56)     '測定時間
        fAveCntStr = sjisEnc.GetString(bSjis, 400, 2)      '平均化回数
        fLogFlgStr = sjisEnc.GetString(bSjis, 402, 1)      'ログフラグ
        fComPortStr = sjisEnc.GetString(bSjis, 403, 2)     'COMポート
        fMaxDetVolStr = sjisEnc.GetString(bSjis, 405, 2)   '最大検出量
        fMinDetVolStr = sjisEnc.GetString(bSjis, 407, 2)   '最小検出量
        fRepeatNumStr = sjisEnc.GetString(bSjis, 409, 2)   '漸増(漸減)モード
    End Sub
    '-----------------------------------------------------------------------------
    '   処理概要：1行バッファをLDB分割 Parameterファイル扱い
    '   引数  ：文字列
    '   戻り値：なし
    '   備考  ：
    '-----------------------------------------------------------------------------
    Private Sub ParamStringByteSplit(ByVal readBuf As String)
        Dim sjisEnc As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
        Dim bSjis() As Byte = sjisEnc.GetBytes(readBuf)
    End Sub
    '-----------------------------------------------------------------------------
    '   処理概要：標準パラメータ一覧ファイルの読込み
    '   引数  ：なし
    '   戻り値：なし
    '   備考  ：
    '-----------------------------------------------------------------------------
    Public Function s_StdListRead(ByVal r01() As Integer, ByVal r02() As Integer, ByVal r1() As String, ByVal r2() As String) As Integer
        Dim sjisEnc As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
        Dim bSjis() As Byte
        Dim stRBuf As String
        Dim FREE_FILE As Short
        Dim sBuf() As String
        Dim Loop_c As Integer
        Dim path As String
        '
        On Error GoTo Err_s_StdListRead
        '
        stRBuf = "" 'IF変数
        '
        path = My.Application.Info.DirectoryPath & "\HPLC_StdList.txt"
        FREE_FILE = FreeFile()
        FileOpen(FREE_FILE, path, OpenMode.Input)           '標準パラメータ一覧ファイルオープン
        '
        For Loop_c = 0 To 6                                 '全Data count
            stRBuf = LineInput(FREE_FILE)                   '読込み Stringで1行読込
            bSjis = sjisEnc.GetBytes(stRBuf)
            ' Val of a single byte gives the digit's value, or 0 for anything else.
            r01(Loop_c) = CInt(Val(sjisEnc.GetString(bSjis, 0, 1)))
            r02(Loop_c) = CInt(Val(sjisEnc.GetString(bSjis, 1, 1)))
            If r02(Loop_c) = 1 Then                         'HPLC_StdList.txtのSelect Flgが「1」の時
                r1(Loop_c) = sjisEnc.GetString(bSjis, 2, 20)
                ' With flag 1, a line shorter than 22 bytes gives a negative count, GetString
                ' raises, and reading stops at that line.
                r2(Loop_c) = sjisEnc.GetString(bSjis, 22, bSjis.Length - 22)
                sBuf = Split(r2(Loop_c), ",")
                r2(Loop_c) = sBuf(0)
            End If
        Next
' Both the normal path and the error path reach this label, so the file is closed and Loop_c is
' returned: 7 after all lines, otherwise the index of the line that failed. A file of only 4
' lines, for example, fails on the fifth read and returns 4.
Exit_s_StdListRead:
        FileClose(FREE_FILE)
        Return Loop_c
Err_s_StdListRead:
        Resume Exit_s_StdListRead
    End Function
    '-----------------------------------------------------------------------------
    '   処理概要：測定DataをFileから読込み（Read用）
    '   引数  ：なし
    '   戻り値：なし
    '   備考  ：
    '-----------------------------------------------------------------------------
    Public Sub s_DataRead(ByVal fName As String, ByRef dCnt As Integer)
        Dim FREE_FILE As Short
        Dim stRBuf As String
        Dim sBuf() As String
        '
        On Error GoTo Err_s_DataRead
        '
        stRBuf = ""
        dCnt = 0
        FREE_FILE = FreeFile()
        FileOpen(FREE_FILE, fName, OpenMode.Input)   '測定Dataファイルオープン
        ' Trailing commas are trimmed, so a label row saved with empty cells compares equal to its
        ' bare label.
        stRBuf = LineInput(FREE_FILE).TrimEnd(","c)
        If stRBuf = "サンプル名称" Then
            stRBuf = LineInput(FREE_FILE)
            stRBuf = LineInput(FREE_FILE)
            If stRBuf = "P1溶離液" Then
                stRBuf = LineInput(FREE_FILE)    'stdSampleName
                stRBuf = LineInput(FREE_FILE)    'stdColumnName
                stRBuf = LineInput(FREE_FILE)    '溶離液
                stRBuf = LineInput(FREE_FILE)    'Space
                stRBuf = LineInput(FREE_FILE)    'stdEluentName(P1)
                stRBuf = LineInput(FREE_FILE)    'Space
                stRBuf = LineInput(FREE_FILE)    'stdEluentName(P2)
                stRBuf = LineInput(FREE_FILE)    'Space
                stRBuf = LineInput(FREE_FILE)    'stdFlowCntStrP1
                stRBuf = LineInput(FREE_FILE)    'stdSokuteiTimeStr
                stRBuf = LineInput(FREE_FILE)    'シンボル名
                stRBuf = LineInput(FREE_FILE)    '実測定Data:この次からDataが始まっている
                stRBuf = LineInput(FREE_FILE)    '実測定Data:この次からDataが始まっている
            Else
                stRBuf = LineInput(FREE_FILE)
                stRBuf = LineInput(FREE_FILE)
                If stRBuf = "流量(μL／ｍ),測定時間(Sec),終了状態" Then
                    stRBuf = LineInput(FREE_FILE)    'stdFlowCntStr(単一P1)
                    stRBuf = LineInput(FREE_FILE)    '実測定Data:この次からDataが始まっている
                ElseIf stRBuf = "ステップ,開始流量(μL/min),終了流量(μL/min),動作開始時間(Sec),動作終了時間(Sec)" Then
                    stRBuf = LineInput(FREE_FILE)    'Data1行目=0固定
                    stRBuf = LineInput(FREE_FILE)
                    stRBuf = LineInput(FREE_FILE)
                    stRBuf = LineInput(FREE_FILE)    '実測定Data:この次からDataが始まっている
                ElseIf stRBuf = "ステップ,流量(μL/min),測定時間(Sec)" Then
                    stRBuf = LineInput(FREE_FILE)
                    stRBuf = LineInput(FREE_FILE)
                    stRBuf = LineInput(FREE_FILE)    'stdFLWCNT,stdSokuteiTime StepStr
                    stRBuf = LineInput(FREE_FILE)
                    stRBuf = LineInput(FREE_FILE)
                    stRBuf = LineInput(FREE_FILE)
                    stRBuf = LineInput(FREE_FILE)
                    stRBuf = LineInput(FREE_FILE)
                    stRBuf = LineInput(FREE_FILE)
                End If
            End If
        Else
            stRBuf = LineInput(FREE_FILE)
            ' Keeps the text before the first comma; a line with no comma gives IndexOf −1, Mid
            ' raises, and the handler ends the read with dCnt 0.
            stRBuf = Mid(stRBuf, 1, stRBuf.IndexOf(","))
            If stRBuf = "カラム名称" Then
                stRBuf = LineInput(FREE_FILE)    'stdColumnName
                If stRBuf = "溶離液" Then
                    stRBuf = LineInput(FREE_FILE)    '溶離液
                    stRBuf = LineInput(FREE_FILE)    'Space
                    stRBuf = LineInput(FREE_FILE)    'stdEluentName(P1)
                    stRBuf = LineInput(FREE_FILE)    'Space
                    stRBuf = LineInput(FREE_FILE)    'stdEluentName(P2)
                    stRBuf = LineInput(FREE_FILE)    'Space
                    stRBuf = LineInput(FREE_FILE)    'stdFlowCntStrP1
                    stRBuf = LineInput(FREE_FILE)    'stdSokuteiTimeStr
                    stRBuf = LineInput(FREE_FILE)    'シンボル名
                    stRBuf = LineInput(FREE_FILE)    '実測定Data:この次からDataが始まっている
                    stRBuf = LineInput(FREE_FILE)    '実測定Data:この次からDataが始まっている
                Else
                    stRBuf = LineInput(FREE_FILE)
                    stRBuf = LineInput(FREE_FILE)
                    stRBuf = LineInput(FREE_FILE)
                    stRBuf = LineInput(FREE_FILE)
                    stRBuf = LineInput(FREE_FILE)    'stdEluentName(P1)
                    stRBuf = LineInput(FREE_FILE)    'Space
                    stRBuf = LineInput(FREE_FILE)    'stdEluentName(P2)
                    stRBuf = LineInput(FREE_FILE)    'Space
                    stRBuf = LineInput(FREE_FILE)    'stdFlowCntStrP1
                    stRBuf = LineInput(FREE_FILE)    'stdSokuteiTimeStr
                    stRBuf = LineInput(FREE_FILE)    'シンボル名
                    stRBuf = LineInput(FREE_FILE)    '実測定Data:この次からDataが始まっている
                    stRBuf = LineInput(FREE_FILE)    '実測定Data:この次からDataが始まっている
                End If
            Else
                stRBuf = LineInput(FREE_FILE)    'Space
            End If
        End If
        ' The loop has no exit test: reading stops when LineInput raises at the end of the file or
        ' a row has fewer than three fields, and the handler then closes the file and logs.
        Do
            stRBuf = LineInput(FREE_FILE)    '実測定Data:この次からDataが始まっている
            sBuf = Split(stRBuf, ",")
            ' The target arrays must already be large enough; s_LDataRead is the routine that
            ' ReDims them.
            StdUVDataRead(dCnt) = Val(sBuf(1))
            StdVisDataRead(dCnt) = Val(sBuf(2))
            dCnt += 1
        Loop
Exit_s_DataRead:
        Exit Sub
Err_s_DataRead:
        FileClose(FREE_FILE)
        ModuleLog.s_LogKado("s_DataRead Error [" & Err.Number & "] [" & Err.Description & "]", 0)
        Resume Exit_s_DataRead
    End Sub
    '-----------------------------------------------------------------------------
    '   処理概要：Laboratorial data file(●.LDB)の読込み
    '   引数  ：読込み制御変数
    '   戻り値：なし
    '   備考  ：
    '-----------------------------------------------------------------------------
    Public Sub s_LDataRead(ByVal fName As String, ByRef dCnt As Integer)
        Dim FREE_FILE As Short
        Dim stRBuf As String
        Dim sBuf() As String
        Dim Loop_c As Integer
        Dim rec As Integer = 0
        '
        On Error GoTo Err_s_DataRead
        '
        stRBuf = ""
        dCnt = 0
        stdStepFlg = False
        stdRepeatFlg = False
        FREE_FILE = FreeFile()
        FileOpen(FREE_FILE, fName, OpenMode.Input)   '測定Dataファイルオープン
        ' The line count rec feeds the measurement-time estimate further down.
        While Not EOF(FREE_FILE)                     'レコード数計算
            LineInput(FREE_FILE)
            rec += 1
        End While
        FileClose(FREE_FILE)
        '
        FileOpen(FREE_FILE, fName, OpenMode.Input)   '測定Dataファイルオープン
        stRBuf = LineInput(FREE_FILE).TrimEnd(","c)
        'サンプル名 stRBufがサンプル名なら
        sBuf = Split(stRBuf, ",")
        ' Takes the text after the first comma; a value containing commas keeps only its first
        ' part, and a line without a comma leaves the previous value.
        If UBound(sBuf) >= 1 Then
            stdSampleName = sBuf(1)
        End If
        'カラム名 stRBufがカラム名なら
        stRBuf = LineInput(FREE_FILE).TrimEnd(","c)
        sBuf = Split(stRBuf, ",")
        If UBound(sBuf) >= 1 Then
            stdColumnName = sBuf(1)
        End If
        '溶離液名 stRBufが溶離液なら
        stRBuf = LineInput(FREE_FILE).TrimEnd(","c)
        ' A line holding only this label selects the single-eluent layout: eluent name on the next
        ' line, a spacer, then rows with flow in column 1 and time in column 2. Otherwise this
        ' line is the P1 eluent, the next is the P2 eluent, then a header, and the rows are
        ' step,time,P1,P2 as s_DataWrite writes them.
        If stRBuf = "溶離液" Then
            stdEluentName = LineInput(FREE_FILE).TrimEnd(","c) 'stdEluentName(P1)
            stRBuf = LineInput(FREE_FILE).TrimEnd(","c)    'Space
            For Loop_c = 0 To 8
                stRBuf = LineInput(FREE_FILE).TrimEnd(","c) 'stdFlowCntStrP1
                sBuf = Split(stRBuf, ",")
                If IsNumeric(sBuf(1)) Then
                    stdSokuteiTimeStr = sBuf(2)
                    stdFlowCntStr = sBuf(1)
                    stdStepSokuteiTime(Loop_c, 0) = CInt(Val(stdSokuteiTimeStr)) '文字列をInteger値に変換、配列格納
                    stdStepFlowCnt(Loop_c, 0) = CInt(Val(stdFlowCntStr)) '文字列をInteger値に変換、配列格納
                Else
                    Exit For                             'Forループから抜ける
                End If
            Next
        Else
            sBuf = Split(stRBuf, ",")
            If UBound(sBuf) >= 1 Then
                stdEluentName = sBuf(1)         'stdEluentName(P1)
            End If
            stRBuf = LineInput(FREE_FILE).TrimEnd(","c)
            sBuf = Split(stRBuf, ",")
            If UBound(sBuf) >= 1 Then
                stdEluentNameP2 = sBuf(1)         'stdEluentName(P2)
            End If
            stRBuf = LineInput(FREE_FILE).TrimEnd(","c)
            ' Rows are read until column 1 is not numeric. With s_DataWrite's 8 step rows, Loop_c
            ' 8 reads the following header line, whose column 1 is text, so the loop ends there
            ' and that header is consumed.
            For Loop_c = 0 To 8
                stRBuf = LineInput(FREE_FILE).TrimEnd(","c)
                sBuf = Split(stRBuf, ",")
                If IsNumeric(sBuf(1)) Then
                    stdSokuteiTimeStr = sBuf(1)
                    stdFlowCntStr = sBuf(2)
                    stdFlowCntStrP2 = sBuf(3)
                    stdStepSokuteiTime(Loop_c, 0) = CInt(Val(stdSokuteiTimeStr)) '文字列をInteger値に変換、配列格納
                    stdStepFlowCnt(Loop_c, 0) = CInt(Val(stdFlowCntStr)) '文字列をInteger値に変換、配列格納
                    stdStepFlowCntP2(Loop_c, 0) = CInt(Val(stdFlowCntStrP2)) '文字列をInteger値に変換、配列格納
                Else
                    Exit For                             'Forループから抜ける
                End If
            Next
        End If
        ' The next line holds the repeat count and the end-state text; for example "1,測定終了" sets
        ' stdRepeatNum to "1".
        stRBuf = LineInput(FREE_FILE).TrimEnd(","c)
        sBuf = Split(stRBuf, ",")
        stdRepeatNum = sBuf(0)
        stdSokuteiState = sBuf(1)
        ' Skips the column header line of the data block.
        stRBuf = LineInput(FREE_FILE).TrimEnd(","c)    'シンボル名
        stdRepeatFlg = True
        '測定時間(sec)取得
        If stdStepFlg Then
            For Loop_c = 2 To 0 Step -1
                stdSokuteiTime = stdStepSokuteiTime(Loop_c, 3)
                If stdSokuteiTime <> 0 Then
                    Exit For
                End If
            Next
        ElseIf stdRepeatFlg Then
            ' Estimates the seconds from the line count at 5 data rows per second. The s_DataWrite
            ' layout has 16 lines before the data, so 1000 rows give rec 1016, (1016 − 14) × 0.2 =
            ' 200.4, and CInt gives 200.
            stdSokuteiTime = CInt((rec - 14) * 0.2)
        End If
        ' 200 seconds give stdDataCntMax 1000, and ReDim with that upper bound makes 1001
        ' elements, enough for the 1000 rows.
        stdDataCntMax = CInt(stdSokuteiTime * 5.0)
        ' ReDim without Preserve drops any earlier data.
        ReDim StdUVDataRead(stdDataCntMax)
        ReDim StdVisDataRead(stdDataCntMax)
        '
        Do
            stRBuf = LineInput(FREE_FILE)    '実測定Data:この次からDataが始まっている
            sBuf = Split(stRBuf, ",")
            StdUVDataRead(dCnt) = Val(sBuf(1))
            StdVisDataRead(dCnt) = Val(sBuf(2))
            dCnt += 1
        Loop
Exit_s_DataRead:
        Exit Sub
Err_s_DataRead:
        FileClose(FREE_FILE)
        ModuleLog.s_LogKado("s_DataRead Error [" & Err.Number & "] [" & Err.Description & "] dCnt[" & dCnt & "]", 0)
        Resume Exit_s_DataRead
    End Sub

    '-----------------------------------------------------------------------------
    '   処理概要：Stringで読込んらだP1 IF変数へ
    '   引数  ：P1流量Config変数
    '   戻り値：なし
    '   備考  ：
    '-----------------------------------------------------------------------------
    Public Sub SetFlowCnt(ByVal buf As String)
        Dim Loop_c As Integer
        For Loop_c = 0 To SokuteiPointNum
            buf = Mid(fFlowCntStr, (Loop_c * 6 + 1), 6)
            fFlowCnt(Loop_c) = CInt(Val(buf))
        Next
    End Sub
    '-----------------------------------------------------------------------------
    '   処理概要：Stringで読込んらだP2 IF変数へ
    '   引数  ：P2流量Config変数
    '   戻り値：なし
    '   備考  ：
    '-----------------------------------------------------------------------------
    Public Sub SetFlowCntP2(ByVal buf As String)
        Dim Loop_c As Integer
        For Loop_c = 0 To SokuteiPointNum
            buf = Mid(fFlowCntStrP2, (Loop_c * 6 + 1), 6)
            fFlowCntP2(Loop_c) = CInt(Val(buf))
        Next
    End Sub
    '-----------------------------------------------------------------------------
    '   処理概要：Stringで読込んらだ測定時間 Integer変数へ
    '   引数  ：なし
    '   戻り値：なし
    '   備考  ：
    '-----------------------------------------------------------------------------
    Public Sub SetSokuteiTime(ByVal buf As String)
        Dim Loop_c As Integer
        For Loop_c = 0 To SokuteiPointNum
            buf = Mid(fSokuteiTimeStr, (Loop_c * 4 + 1), 4)
            fSokuteiTime(Loop_c) = CInt(Val(buf))
        Next
    End Sub
    '-----------------------------------------------------------------------------
    '   処理概要：Integer変数測定時間の最大値取得
    '   引数  ：なし
    '   戻り値：最大測定時間
    '   備考  ：
    '-----------------------------------------------------------------------------
    Public Function GetMaxSokuteiTime() As Integer
        Dim Loop_c As Integer
        Dim MaxT As Integer
        For Loop_c = 0 To SokuteiPointNum
            MaxT = fSokuteiTime(SokuteiPointNum - Loop_c) '最大値捜し
            If MaxT <> 0 Then
                MaxT = CInt(MaxT + (Val(fRepeatNumStr) - 1) * fRepeatSokuteiTime) 'repeat時追加時間
                Return MaxT
            End If
        Next
        Return 0
    End Function
    '-----------------------------------------------------------------------------
    '   処理概要：Integer変数内容のParameterチェック
    '   引数  ：なし
    '   戻り値：0:ERROR無し == Success
    '   備考  ：
    '-----------------------------------------------------------------------------
    Public Function CheckParameter() As Integer
        ' Returns 0 when all checks pass, otherwise the code of the first failing check. 1 and 9
        ' are a flow out of range with one or two pumps (1 also a zero P1 flow), and 3 is step
        ' times. 8 is P1 + P2 over 2000 at a point, 12 no start flow, and 2/6 P1/P2 volume over
        ' the limit. 10/11 are P1/P2 volume under the minimum, 5 the total time with the repeats
        ' and 13 the detector limits. It also rewrites the repeat values and fMaxSokuteiTime.
        Dim i As Integer
        Dim q1 As Double
        Dim q2 As Double
        Dim time As Double
        Dim TotalFlowVol As Double
        Dim TotalFlowVolP2 As Double
        Dim TotalFlowVolRep As Double
        Dim TotalFlowVolRepP2 As Double
        Dim FlowCntOverFlg As Boolean
        '
        TotalFlowVol = 0.0F 'P2もMaxToTalFlowVolにて確認,!=P1
        TotalFlowVolP2 = 0.0F
        TotalFlowVolRep = 0.0F
        FlowCntOverFlg = False
        '
        SetRepeatParam() 'Repeat時の最終行のSet
        '
        For i = 0 To SokuteiPointNum - 1 'Pump流量上下限判断
            If (fFlowCnt(i) > MAX_FLOWCNT) Or ((fFlowCnt(i) < MIN_FLOWCNT) And (fFlowCnt(i) <> MIN_FLOWCNT)) Then
                FlowCntOverFlg = True 'エラー発生
                Exit For
            End If
            If (pmode = 2) Or (pmode = 4) Then 'P2流量
                If (fFlowCntP2(i) > MAX_FLOWCNT) Or ((fFlowCntP2(i) < MIN_FLOWCNT) And (fFlowCntP2(i) <> MIN_FLOWCNT)) Then
                    FlowCntOverFlg = True 'エラー発生
                    Exit For
                End If
            End If
        Next
        If FlowCntOverFlg = True Then
            ' pmode 1 and 3 are the single-pump modes, and 2 and 4 the two-pump modes, as in every
            ' P2 branch of this function.
            If (pmode = 1) Or (pmode = 3) Then
                Return 1
            Else
                Return 9
            End If
        End If
        '
        For i = 0 To SokuteiPointNum - 1 'measure data will stop 測定時間i<i+1を判断
            ' Because of the i += 1 at the end of the body, i takes 0, 2, 4, ..., 12, so each pass
            ' checks one pair (i, i + 1).
            If (fSokuteiTime(i + 1) - fSokuteiTime(i)) < 1 Then
                ' A pair whose time does not rise is allowed only as the end of the program:
                ' fSokuteiTime(1) must be set, from i = 2 on the second time must be 0, its flows
                ' must be 0, and nothing may be set at i + 3. For example, times 0, 300, 300, 0
                ' with all later entries zero pass: at i = 2, 0 − 300 < 1, but index 3 has zero
                ' time and flows and index 5 is empty.
                If (fSokuteiTime(1) = 0) Or ((i >= 2) And (fSokuteiTime(i + 1) <> 0)) Then 'step rangeの逆転
                    Return 3
                End If
                If (fFlowCnt(i + 1) <> 0) Or (fFlowCntP2(i + 1) <> 0) Then 'step start流量は0
                    Return 3
                End If
                If i < (SokuteiPointNum - 2) Then
                    If (fSokuteiTime(i + 3) <> 0) Or (fFlowCnt(i + 3) <> 0) Or (fFlowCntP2(i + 3) <> 0) Then 'step start0の次は設定禁止
                        Return 3
                    End If
                End If
            End If
            i += 1
        Next
        If (pmode = 1) Or (pmode = 3) Then 'P1
            For i = 0 To SokuteiPointNum - 1
                ' For example, fFlowCnt(0) = 0 returns 1; a zero flow at a later index is accepted
                ' only where the time is also 0.
                If fFlowCnt(i) <= 0 Then
                    If (i = 0) Or (fSokuteiTime(i) <> 0) Then
                        Return 1
                    End If
                End If
            Next
        End If
        If (pmode = 2) Or (pmode = 4) Then 'P2
            For i = 0 To SokuteiPointNum - 1 'i+1 = 流量point数
                ' For example, 1500 + 600 = 2100 is above 2000 and returns 8.
                If (fFlowCnt(i) + fFlowCntP2(i)) > MAX_TOTAL_FLOWCNT Then
                    Return 8
                End If
            Next
        End If
        If (pmode = 2) Or (pmode = 4) Then
            ' At least one pump needs a start flow; both at 0 return 12.
            If (fFlowCnt(0) = 0) And (fFlowCntP2(0) = 0) Then
                Return 12
            End If
        End If

        '
        For i = 0 To SokuteiPointNum - 1 'Max吐出量(P1)
            ' Uses the same pairing, i = 0, 2, ..., 12. Each pair adds the area under a straight
            ' flow ramp, (q1 + q2) / 2 × time in μL. For example, 600 to 1200 μL/min over 60 s
            ' gives q1 10 and q2 20, so 10 × 60 + 10 × 60 / 2 = 900 μL.
            q1 = fFlowCnt(i) / 60 '(punp分速 / 60)秒速
            q2 = fFlowCnt(i + 1) / 60
            time = fSokuteiTime(i + 1) - fSokuteiTime(i) '秒数
            TotalFlowVol = TotalFlowVol + q1 * time + (q2 - q1) * time / 2 '最大吐出量
            ' The limit is checked after each pair, so the first pair that brings the total to
            ' 10500 μL returns 2.
            If TotalFlowVol >= TOTAL_FLOW_VOLUME Then
                Return 2
            End If
            If Val(fRepeatNumStr) > 1 Then 'Pump停止リピートの事前予測
                ' With repeats, the last used pair (i from 12 on, or nothing set at i + 2) gives
                ' the repeat volume: its end flow held for fSokuteiTime(i + 1) seconds. For
                ' example, 1200 μL/min with a time of 600 gives 20 × 600 = 12000 μL.
                If (i >= SokuteiPointNum - 2) OrElse ((fFlowCnt(i + 2) = 0) And (fSokuteiTime(i + 2) = 0)) Then
                    time = fSokuteiTime(i + 1)
                    TotalFlowVolRep = q2 * time '単位:uL
                    Exit For
                End If
            End If
            i += 1 'Sokutei_pointナンバー
        Next
        ' A P1 total below the minimum passes when f2PmodePumpFlg is 2, the case where the P1 flow
        ' string is all zeros.
        If (TotalFlowVol < MIN_FLOW_VOLUME) And (f2PmodePumpFlg <> 2) Then
            Return 10
        End If

        If (pmode = 2) Or (pmode = 4) Then 'Max吐出量(Pump 2)
            ' TotalFlowVol is reused for P2; in single-pump mode it still holds the P1 total when
            ' the next check runs.
            TotalFlowVol = 0.0F
            For i = 0 To SokuteiPointNum - 1
                q1 = fFlowCntP2(i) / 60 '(punp分速 / 60)秒速
                q2 = fFlowCntP2(i + 1) / 60
                time = fSokuteiTime(i + 1) - fSokuteiTime(i) '秒数
                TotalFlowVol = TotalFlowVol + q1 * time + (q2 - q1) * time / 2 '最大吐出量
                If TotalFlowVol >= TOTAL_FLOW_VOLUME Then
                    Return 6
                End If
                If Val(fRepeatNumStr) > 1 Then 'Pump停止リピートの事前予測
                    If (i >= SokuteiPointNum - 2) OrElse ((fFlowCntP2(i + 2) = 0) And (fSokuteiTime(i + 2) = 0)) Then
                        time = fSokuteiTime(i + 1)
                        TotalFlowVolRepP2 = q2 * time '単位:uL
                        Exit For
                    End If
                End If
                i += 1 'Sokutei_pointナンバー
            Next
        End If

        ' Flag 1 means the P2 flow string is all zeros, so the P2 minimum is waived.
        If (TotalFlowVol < MIN_FLOW_VOLUME) And (f2PmodePumpFlg <> 1) Then
            Return 11
        End If

        If TotalFlowVolRep >= TOTAL_FLOW_VOLUME Then '測定時間再設定(P1基準)
            ' Cuts the repeat time so the repeat volume stays within the limit: floor(10500 /
            ' (flow / 60)). For example, fRepeatFlowCnt 1200 gives 10500 / 20 = 525 seconds. P2 is
            ' checked only when P1 did not trigger this.
            fRepeatSokuteiTime = CInt(Math.Floor(TOTAL_FLOW_VOLUME / (fRepeatFlowCnt / 60)))
        ElseIf (pmode = 2) Or (pmode = 4) Then
            If TotalFlowVolRepP2 >= TOTAL_FLOW_VOLUME Then '測定時間再設定(P2基準)
                fRepeatSokuteiTime = CInt(Math.Floor(TOTAL_FLOW_VOLUME / (fRepeatFlowCntP2 / 60)))
            End If
        End If

        ' Recomputed here because fRepeatSokuteiTime may just have changed, and the total, with
        ' the repeat time, is checked against the limit only then.
        fMaxSokuteiTime = GetMaxSokuteiTime()
        If fMaxSokuteiTime > TOTAL_SOKUTEI_TIME_LIMIT Then 'Total測定時間は2400秒以内
            Return 5
        End If
        '
        If (CDbl(fMaxDetVolStr) > DET_VAL_LIMIT) Or (CDbl(fMinDetVolStr) > DET_VAL_LIMIT) Then
            Return 13
        Else
            Return 0
        End If
    End Function
    '-----------------------------------------------------------------------------
    '   処理概要：繰り返し流量設定
    '   引数  ：なし
    '   戻り値：なし
    '   備考  ：
    '-----------------------------------------------------------------------------
    Private Sub SetRepeatParam()
        Dim i As Integer
        If Val(fRepeatNumStr) > 1 Then
            For i = SokuteiPointNum - 1 To 0 Step -1
                If fSokuteiTime(i) <> 0 Then
                    fRepeatSokuteiTime = fSokuteiTime(i)
                    fRepeatFlowCnt = fFlowCnt(i)
                    fRepeatFlowCntP2 = fFlowCntP2(i)
                    Exit For
                End If
            Next
        Else
            fRepeatFlowCnt = 0
            fRepeatFlowCntP2 = 0
            fRepeatSokuteiTime = 0
        End If
    End Sub
    '-----------------------------------------------------------------------------
    '   処理概要：Flow測定時間が1200秒(20分)を越えるとフラグON
    '   引数  ：なし
    '   戻り値：なし
    '   備考  ：
    '-----------------------------------------------------------------------------
    Public Sub SetLongTimeFlg()
        If fMaxSokuteiTime > LONGTIME_THRESHOLD Then
            fLongTimeFlg = 1
        Else
            fLongTimeFlg = 0
        End If
    End Sub
    '-----------------------------------------------------------------------------
    '   処理概要：スピードテーブルファイルデータ読込み(V0.34)
    '   引数  ：なし
    '   戻り値：なし
    '   備考  ：
    '-----------------------------------------------------------------------------
    Public Sub s_SpeedTableRead()
        Dim stRBuf As String
        Dim FREE_FILE As Short
        Dim iType As Short
        Dim path As String
        '
        On Error GoTo Err_SpeedTableRead
        '
        stRBuf = ""
        path = My.Application.Info.DirectoryPath & "\HPLC_SpdTable.txt"
        FREE_FILE = FreeFile()
        FileOpen(FREE_FILE, path, OpenMode.Input)
        '----------------- テーブル番号 -----------------
        stRBuf = LineInput(FREE_FILE).TrimEnd(","c)
        ' Val and then CShort, so "02" gives 2 and a blank line gives 0.
        fSpdTableNo = CShort(Val(stRBuf)) 'HPLC本体に仮eeprom領域保持(utilityボタンで書込み)
        '----------------- テーブル流量(1-5) -----------------
        iType = 0
        Do
            stRBuf = LineInput(FREE_FILE).TrimEnd(","c)
            fSpdTableFlowStr(iType) = stRBuf
            iType += 1S
        Loop Until iType > SPEED_TABLE_TYPE_NUM - 1
        '----------------- テーブルコメント(1-5) -----------------
        iType = 0
        Do
            stRBuf = LineInput(FREE_FILE).TrimEnd(","c)
            fSpdTableCommentStr(iType) = stRBuf
            iType += 1S
        Loop Until iType > SPEED_TABLE_TYPE_NUM - 1
        FileClose(FREE_FILE) 'スピードテーブルファイルのクローズ
Exit_SpeedTableRead:
        Exit Sub
Err_SpeedTableRead:
        'File無し:設定ファイルによるDefaultspeed表設定
        FileClose(FREE_FILE)
        fSpdTableNo = 1 'Defaultmode番号
        For iType = 0 To SPEED_TABLE_TYPE_NUM - 1
            ' CheckSpdTable's 6-digit fields split this string as 10, 50 and 2000, so minimum ≤
            ' start ≤ maximum holds and the default passes.
            fSpdTableFlowStr(iType) = "000010000050002000"
        Next
        ' Only the first entry gets a label; the other comments become empty.
        fSpdTableCommentStr(0) = "Default"
        For iType = 1 To SPEED_TABLE_TYPE_NUM - 1
            fSpdTableCommentStr(iType) = ""
        Next
        ModuleLog.s_LogKado("s_SpdTableRead Error [" & Err.Number & "] [" & Err.Description & "]", 0)
        Resume Exit_SpeedTableRead
    End Sub
    '-----------------------------------------------------------------------------
    '   処理概要：スピードテーブルファイルデータ書込み(V0.34)
    '   引数  ：なし
    '   戻り値：なし
    '   備考  ：
    '-----------------------------------------------------------------------------
    Public Sub s_SpeedTableWrite()
        Dim stWriteBuf As String
        Dim FREE_FILE As Short
        Dim iType As Short
        Dim path As String
        '
        On Error GoTo Err_s_SpeedTableWrite
        '
        stWriteBuf = ""
        path = My.Application.Info.DirectoryPath & "\HPLC_SpdTable.txt"
        FREE_FILE = FreeFile()
        FileOpen(FREE_FILE, path, OpenMode.Output)
        '----------------- テーブル番号 -----------------
        PrintLine(FREE_FILE, Format(fSpdTableNo, "00") & ",")
        '----------------- テーブル流量(1-5) -----------------
        iType = 0
        Do
            PrintLine(FREE_FILE, fSpdTableFlowStr(iType) & ",")
            iType += 1S
        Loop Until iType > SPEED_TABLE_TYPE_NUM - 1
        '----------------- テーブルコメント(1-5) -----------------
        iType = 0
        Do
            PrintLine(FREE_FILE, fSpdTableCommentStr(iType) & ",")
            iType += 1S
        Loop Until iType > SPEED_TABLE_TYPE_NUM - 1
        FileClose(FREE_FILE)
        '
Exit_s_SpeedTableWrite:
        Exit Sub
        '
Err_s_SpeedTableWrite:
        FileClose(FREE_FILE)
        ModuleLog.s_LogKado("s_SpdTableWrite Error [" & Err.Number & "] [" & Err.Description & "]", 0)
        Resume Exit_s_SpeedTableWrite
    End Sub
    '-----------------------------------------------------------------------------
    '   処理概要：スピードテーブル流量の異常チェック(V0.34)
    '   引数  ：なし
    '   戻り値：0=正常、1=異常
    '   備考  ：
    '-----------------------------------------------------------------------------
    Public Function CheckSpdTable() As Integer
        Dim iType As Integer
        Dim speedMin As Integer
        Dim speedStart As Integer
        Dim speedMax As Integer
        '
        For iType = 0 To SPEED_TABLE_TYPE_NUM - 1
            ' All five strings are checked for form before any is parsed, so the value pass never
            ' sees a string of the wrong length.
            If Not (IsNumeric(fSpdTableFlowStr(iType))) Then 'Data文字列の検査
                Return 1
            End If
            If Not (Len(fSpdTableFlowStr(iType)) = 18) Then
                Return 1
            End If
        Next
        '
        For iType = 0 To SPEED_TABLE_TYPE_NUM - 1
            speedMin = CInt(Val(Mid$(fSpdTableFlowStr(iType), 1, 6)))
            speedStart = CInt(Val(Mid$(fSpdTableFlowStr(iType), 7, 6)))
            speedMax = CInt(Val(Mid$(fSpdTableFlowStr(iType), 13, 6)))
            If (speedMin > speedStart) Or (speedStart > speedMax) Then 'value chk最小以上/開始値/最大値以下
                Return 1
            End If
        Next
        Return 0
    End Function
    '-----------------------------------------------------------------------------
    '   処理概要：ECパラメータファイルデータ読込み
    '   引数  ：なし
    '   戻り値：なし
    '   備考  ：モード番号と値を空白で区切った10か所
    '-----------------------------------------------------------------------------
    Public Sub s_ECParameterRead()
        Dim stRBuf As String
        Dim FREE_FILE As Short
        Dim path As String
        '
        On Error GoTo Err_ECParameterRead
        '
        stRBuf = ""
        path = My.Application.Info.DirectoryPath & "\HPLC_ECParameter.txt"
        FREE_FILE = FreeFile()
        FileOpen(FREE_FILE, path, OpenMode.Input)   'ファイルのオープン
        fECParameterStr = LineInput(FREE_FILE)      'EC Parameter
        FileClose(FREE_FILE)
        '
Exit_ECParameterRead:
        Exit Sub
        '
Err_ECParameterRead:
        'File無し:設定ファイルによるDefaultValue設定(EC Parameter)
        FileClose(FREE_FILE)
        ' The default is 11 blocks of a space and 8 zeros, 99 characters, which passes
        ' CheckECParameter.
        fECParameterStr = " 00000000 00000000 00000000 00000000 00000000 00000000 00000000 00000000 00000000 00000000 00000000"
        ModuleLog.s_LogKado("s_ECParameterRead Error [" & Err.Number & "] [" & Err.Description & "]", 0)
        Resume Exit_ECParameterRead
    End Sub
    '-----------------------------------------------------------------------------
    '   処理概要：ECパラメータの異常チェック
    '   引数  ：なし
    '   戻り値：0=正常、1=異常
    '   備考  ：
    '-----------------------------------------------------------------------------
    Public Function CheckECParameter() As Integer
        Dim Loop_c, Loop_c2 As Integer
        Dim ecPara As String
        '
        For Loop_c = 0 To 10
            ecPara = Mid$(fECParameterStr, (Loop_c * 9 + 1), 1)
            If Not ((ecPara = " ") Or (ecPara = "-")) Then 'Space or -
                Return 1
            End If
            For Loop_c2 = 2 To 9
                ecPara = Mid$(fECParameterStr, (Loop_c * 9 + Loop_c2), 1)
                If Not (IsNumeric(ecPara)) Then 'Data文字列の検査
                    Return 1
                End If
            Next
        Next
        Return 0
    End Function
    '-----------------------------------------------------------------------------
    '   処理概要：2P混合モード時パラメータ設定フラグ設定(V0.36)
    '   引数  ：なし
    '   戻り値：なし
    '   備考  ：0(設定済、初期値)=何もしない、1(P1未設定)=P1設定時3秒表示、
    '         ：2(P2未設定)=P2設定時3秒表示、3(P1-P2未設定)=P1設定時、P2が3秒表示
    '-----------------------------------------------------------------------------
    Public Sub Set2PmodePumpFlg()
        Dim LoopC As Integer
        Dim flowCntStr As String
        '
        flowCntStr = ""
        For LoopC = 1 To SokuteiPointNum
            flowCntStr &= "000000"
        Next
        '
        If (pmode = 1) Or (pmode = 3) Then
            f2PmodePumpFlg = 0
        Else
            If fFlowCntStr = flowCntStr Then
                If fFlowCntStrP2 <> flowCntStr Then
                    f2PmodePumpFlg = 2
                Else
                    f2PmodePumpFlg = 3
                End If
            Else
                If fFlowCntStrP2 = flowCntStr Then
                    f2PmodePumpFlg = 1
                Else
                    f2PmodePumpFlg = 0
                End If
            End If
        End If
    End Sub
    '-----------------------------------------------------------------------------
    '   処理概要：保護-Pump異常等でデータ再取得防止用
    '   引数  ：なし
    '   戻り値：なし
    '   備考  ：
    '-----------------------------------------------------------------------------
    Public Sub ResetParameter()
        Dim rCnt1 As Long
        Dim rCnt2 As Long
        fSampleName = ""        'サンプル名称
        fColumnName = ""        'カラム名称
        fFlowCntStr = ""        'P1流量String
        fFlowCntStrP2 = ""      'P2流量String
        fSokuteiTimeStr = ""    '測定時間String
        fAveCntStr = ""         '平均化回数String
        fLogFlgStr = ""         'ログフラグString
        fComPortStr = ""        'COMポートString
        fMaxDetVolStr = ""      '最大検出量String
        fMinDetVolStr = ""      '最小検出量String
        fEluentName = ""        '溶離液名称
        fEluentNameP2 = ""      'P2溶離液
        fRepeatNumStr = ""      '漸増(漸減)モード
        Array.Clear(fFlowCnt, 0, fFlowCnt.Length)           'P1流量(μL/min)
        Array.Clear(fFlowCntP2, 0, fFlowCntP2.Length)       'P2流量(μL/min)
        Array.Clear(fSokuteiTime, 0, fSokuteiTime.Length)   '測定時間(sec)
        fMaxSokuteiTime = 0     '測定時間(sec)
        fAveCnt = 0             '平均化回数
        fLogFlg = False         'ログフラグ
        fComPort = 0            'COMポート
        fRepeatFlowCnt = 0      '繰り返しP1流量
        fRepeatFlowCntP2 = 0    '繰り返しP2流量
        fRepeatSokuteiTime = 0  '繰り返し測定時間
        fNoticeMsgFlg = False   'メッセージ有無フラグ
        fLongTimeFlg = 0        '長時間測定有無フラグ
        fECParameterStr = ""    'EC測定パラメータ
        f2PmodePumpFlg = 0      '2P選択時パラメータ設定フラグ(0:設定済、1:P1未設定、2:P2未設定、3:P1-P2未設定)
        fAnalyserVer = ""       '分析機firm version
        '標準パラメータLocal変数
        stdSampleName = ""      '標準サンプル名称
        stdColumnName = ""      '標準サンプルカラム名称
        stdEluentName = ""      '標準溶離液名称
        stdEluentNameP2 = ""    '標準P2溶離液名称
        stdFlowCntStr = ""      '標準流量文字列
        stdFlowCntStrP2 = ""
        stdSokuteiTimeStr = ""  '標準測定時間文字列
        stdFlowCnt = 0          '標準P1流量(μL/min)
        ' Walks both dimensions by their bounds, 0 to 7 and 0 to 4; the three std step arrays
        ' share these bounds, so one nested loop clears all three.
        For rCnt1 = LBound(stdStepFlowCnt, 1) To UBound(stdStepFlowCnt, 1)
            For rCnt2 = LBound(stdStepFlowCnt, 2) To UBound(stdStepFlowCnt, 2)
                stdStepFlowCnt(rCnt1, rCnt2) = 0        '各step P1開始流量
                stdStepFlowCntP2(rCnt1, rCnt2) = 0      '各step P2開始流量
                stdStepSokuteiTime(rCnt1, rCnt2) = 0    '各step 測定時間
            Next
        Next
        stdSokuteiTime = 0      '標準測定時間
        stdDataCntMax = 0       '標準測定Data数
        stdSokuteiState = ""    '標準コード名<->分析機コード一覧より
        stdRepeatNum = ""       '標準ステップ数繰り返し数
        stdStepFlg = False      'ステップ測定Data
        stdRepeatFlg = False    '一定流量測定Data
    End Sub
End Module
