' Holds the instrument's measurement settings in module-wide fields and moves them between those
' fields and fixed-width text files in the application folder: the settings line, the parameter
' line, the speed table, the EC parameter line, the standard list, per-run CSV data files and a
' ring-buffered error log. Readers fill the string fields first, then SetFlowCnt, SetFlowCntP2 and
' SetSokuteiTime slice those strings into the integer step arrays, so the strings are the stored
' form and the arrays the working form. CheckParameter, CheckSpdTable and CheckECParameter test
' the fields and return a nonzero code on the first rule that fails. pmode, set outside these
' routines, picks the pump and detector branch in the checks and in the data file columns.
' s_LogErrInit has to create the error log header before s_LogErrR can add entries.
Option Strict Off
Option Explicit On
Imports System.Text

Module ModuleFile

    '// 2021.11.20
    Structure errHeadRec
        <VBFixedString(5)>
        Public sStartp As String
        <VBFixedString(5)>
        Public sEndp As String
        <VBFixedString(5)>
        Public sReadp As String
        <VBFixedString(5)>
        Public sWritep As String
        <VBFixedString(42)>
        Public sDummy As String
        <VBFixedString(2)>
        Public sCrLf As String
    End Structure
    ''' <summary>
    ''' One error log entry of 20+4+38+2 = 64 characters. The date field fits the 20-character
    ''' Format pattern used in s_LogErrR, and the code field takes up to 4 characters of the code
    ''' string.
    ''' </summary>
    Structure errDataRec
        <VBFixedString(20)>
        Public sDateTime As String
        <VBFixedString(4)>
        Public sCode As String
        <VBFixedString(38)>
        Public sErr As String
        <VBFixedString(2)>
        Public sCrLf As String
    End Structure
    Public lastErrMsg As String
    Public errh As errHeadRec
    Public errd As errDataRec
    ''' <summary>
    ''' Appended to the application directory after dataDName, giving &lt;app
    ''' dir&gt;\Data\Err_Data.txt.
    ''' </summary>
    Public Const errFName As String = "\Err_Data.txt"
    Public Const dataDName As String = "\Data"

    Public Const AllSokuteiPointNum As Integer = 14
    ''' <summary>
    ''' Number of step slots in the flow and time strings. Arrays declared with this upper bound
    ''' have 15 elements (0 to 14), so index 14 is never filled from a string and stays 0.
    ''' </summary>
    Public Const SokuteiPointNum As Integer = 14

    ''' <summary>
    ''' Upper bound in seconds for fMaxSokuteiTime; CheckParameter returns 5 when it is exceeded.
    ''' </summary>
    Public Const TOTAL_SOKUTEI_TIME_LIMIT = 9999
    Public Const MAX_FLOWCNT As Integer = 2000
    Public Const MIN_FLOWCNT As Integer = 0
    ''' <summary>
    ''' Per-pump volume ceiling in μL. CheckParameter integrates flow (μL/min divided by 60) over
    ''' step time in seconds and compares the total against this value and MIN_FLOW_VOLUME.
    ''' </summary>
    Public Const TOTAL_FLOW_VOLUME As Integer = 10500
    Public Const MIN_FLOW_VOLUME As Integer = 50
    Public Const LONGTIME_THRESHOLD As Integer = 9999

    Public Const SPEED_TABLE_TYPE_NUM = 5 '//2018.11.05

    '////////////////////////////////////////////
    Public Const MAX_TOTAL_FLOWCNT As Integer = MAX_FLOWCNT '//2022.11.30 フロー総量チェック用
    '//////////////////////////////////////////////////////////////////////////////////////

    Public Const MISSING_DATA_NUM As Integer = 4 '//2023.06.09 v2.2 IR/VIS欠落データ数

    ''' <summary>
    ''' Compared against the two detector value strings in CheckParameter, which returns 13 when
    ''' either is greater.
    ''' </summary>
    Public Const DET_VAL_LIMIT As Integer = 33 '//2022.11.07 追加 

    '//2024.08.02 v2.2.2
    Public Const MAX_AD_LIMIT_VAL = 32700
    Public Const MAX_AD_LIMIT_CNT = 10

    ''' <summary>
    ''' Filled by SetFlowCnt from 6-digit slices of fFlowCntStr. The P2 and time arrays below follow
    ''' the same pattern with their own strings and widths.
    ''' </summary>
    Public fFlowCnt(SokuteiPointNum) As Integer '//付加流量
    Public fFlowCntP2(SokuteiPointNum) As Integer '//Pump2流量
    Public fSokuteiTime(SokuteiPointNum) As Integer '//測定時間
    Public fSampleName As String
    Public fColumnName As String
    Public fFlowCntStr As String 'P1付加流量
    Public fFlowCntStrP2 As String 'P2付加流量
    Public fSokuteiTimeStr As String '測定時間
    Public fMaxSokuteiTime As Integer

    Public fAveCntStr As String '平均化回数2013v202
    Public fAveCnt As Integer
    Public fLogFlgStr As String
    Public fLogFlg As Boolean
    Public fComPortStr As String
    Public fComPort As Integer
    Public fMaxDetVolStr As String '最大検出吐出量2013v202
    Public fMinDetVolStr As String '最小検出吐出量2013v202

    '//2017.09.27 追加開始
    Public fEluentName As String '溶離液
    Public fEluentNameP2 As String '溶離液P2
    Public fRepeatNumStr As String '繰返し解析回数2017.11.20
    Public f2PmodePumpFlg As Integer '0:1p, &H1:2pモード(標準), &H2:2pモード(Pump１使用), &H3:2pモード(Pump2使用)
    Public fRepeatFlowCnt As Integer '繰返し最終ステップの流量
    Public fRepeatFlowCntP2 As Integer 'Pump２繰返し最終ステップの流量
    Public fRepeatSokuteiTime As Integer '繰返し最終ステップの測定時間
    Public fNoticeMsgFlg As Boolean 'グラフ作成完了メッセージ表示2017.11.22
    Public fLongTimeFlg As Integer '測定時間長設定Flag
    Public fSpdTableNo As Short 'スピードテーブルNo. 2018.11.05
    ''' <summary>
    ''' Each entry is expected to be 18 digits, three 6-digit fields that CheckSpdTable reads as
    ''' three integers.
    ''' </summary>
    Public fSpdTableFlowStr(SPEED_TABLE_TYPE_NUM - 1) As String 'スピードテーブル流量文字型 6桁*3 2018.11.07
    Public fSpdTableCommentStr(SPEED_TABLE_TYPE_NUM - 1) As String 'スピードテーブルコメント文字型  20桁
    ''' <summary>
    ''' Keys UV, VisIR and EC are added by s_SetteiRead and stored in the settings line as one "1"
    ''' or "0" character each.
    ''' </summary>
    Public fSeriesVisible As New Dictionary(Of String, Boolean)
    Public fECParameterStr As String 'EC同時測定パラメータ
    Public fAnalyserVer As String
    '//START---2019.12.09
    Public fDA0InitValStr As String 'DA0初期値文字型
    Public fDA1InitValStr As String 'DA1初期値文字型
    '//END-----2019.12.09


    Public Sub s_SetteiRead()

        ' Reads the single settings line, splits it by Shift_JIS byte offsets into the string
        ' fields, then derives the numeric fields and arrays. Any failure, including a missing
        ' file or a line too short for the offsets, jumps to Err1, which loads defaults instead.
        On Error GoTo Err1

        Dim fName As String
        Dim readBuf As String = ""
        Dim fn As Short

        fName = My.Application.Info.DirectoryPath & "\HPLC_Settei.txt"
        ' The flags are reset to visible before reading so that SetteiStringByteSplit only has to
        ' clear them; a failed read leaves all three series visible.
        fSeriesVisible.Clear()
        fSeriesVisible.Add("UV", True)
        fSeriesVisible.Add("VisIR", True)
        fSeriesVisible.Add("EC", True)

        fn = FreeFile()
        FileOpen(fn, fName, OpenMode.Input)
        ' The whole line is read, so a comma or quote in a name stays part of the record.
        readBuf = LineInput(fn)
        FileClose(fn)

        ' The split must come first, because the Set* calls below read the module string fields
        ' rather than their parameters.
        SetteiStringByteSplit(readBuf)

        SetFlowCnt(fFlowCntStr)
        SetFlowCntP2(fFlowCntStrP2)
        SetSokuteiTime(fSokuteiTimeStr)
        fMaxSokuteiTime = GetMaxSokuteiTime()

        fAveCnt = Val(fAveCntStr)
        fComPort = Val(fComPortStr)
        ' Only the exact text "1" turns logging on; any other character, including a space, turns
        ' it off.
        If fLogFlgStr = "1" Then
            fLogFlg = True
        Else
            fLogFlg = False
        End If

        ' SetRepeatParam reads the arrays just filled, so it must run after SetSokuteiTime.
        SetRepeatParam()

        ' Set2PmodePumpFlg compares the raw flow strings and uses pmode, so pmode has to be set
        ' before this routine runs for the flag to match the pump mode.
        Set2PmodePumpFlg()  '//2023.08.21 追加

Err0:
        Exit Sub

Err1:
        ' Default path. Fields assigned before the failure are overwritten here, so the result is
        ' always a full default set rather than a mix.
        FileClose(fn)

        ' 7 + 37 = 44 and 12 + 32 = 44 characters, matching the 44-byte name fields of the
        ' settings line.
        fSampleName = "Sample1" & Space(37)
        fColumnName = "SampleColumn" & Space(32)
        ' The strings take the field widths, 14 slots (84 and 56 characters); the arrays are
        ' cleared to their last index.
        fFlowCntStr = ""
        fFlowCntStrP2 = ""
        For i As Integer = 0 To SokuteiPointNum
            fFlowCnt(i) = 0
            If i < SokuteiPointNum Then fFlowCntStr = fFlowCntStr & "000000"
            fFlowCntP2(i) = 0
            If i < SokuteiPointNum Then fFlowCntStrP2 = fFlowCntStrP2 & "000000"
        Next i
        fSokuteiTimeStr = ""
        For i As Integer = 0 To SokuteiPointNum
            fSokuteiTime(i) = 0
            If i < SokuteiPointNum Then fSokuteiTimeStr = fSokuteiTimeStr & "0000"
        Next i

        SetRepeatParam()

        fAveCntStr = "05"
        fAveCnt = 5

        fLogFlgStr = "1"
        fLogFlg = True
        fComPort = 1
        fComPortStr = "01"
        fMaxDetVolStr = "32"
        fMinDetVolStr = "00"

        ' One double-byte character plus 42 spaces is 44 bytes in Shift_JIS, the same byte width
        ' as the other name fields.
        fEluentName = "水" & Space(42)
        fEluentNameP2 = "水" & Space(42)
        fRepeatNumStr = "01"
        f2PmodePumpFlg = 0
        ' With Option Strict Off the integer becomes the text "200", which fits the 3-character DA
        ' field that s_SetteiWrite writes back.
        fDA0InitValStr = 200 '//2019.12.09 追加
        fDA1InitValStr = 200 '//2019.12.09 追加

        s_LogKado("s_SetteiRead Error [" & Err.Number & "] [" & Err.Description & "]", 0)
        Resume Err0

    End Sub

    ''' <summary>
    ''' Byte layout of the settings line: four 44-byte names (0 to 175), P1 and P2 flows of 84 bytes
    ''' (14 × 6), times of 56 bytes (14 × 4), then 2-byte average count, 1-byte log flag, 2-byte
    ''' port, 2-byte max and min detector values, 2-byte repeat count, two 3-byte DA values, and
    ''' three series flags at bytes 417 to 419, for 420 bytes in all.
    ''' </summary>
    Private Sub SetteiStringByteSplit(ByVal readBuf As String)
        Dim enc As Encoding = Encoding.GetEncoding("Shift_JIS")
        Dim readBytes As Byte()
        readBytes = enc.GetBytes(readBuf)
        ' Offsets count Shift_JIS bytes, not characters, so a double-byte name takes two
        ' positions. If the line has fewer bytes than an offset plus its length, GetString throws
        ' and the caller's Err1 applies defaults.
        fSampleName = enc.GetString(readBytes, 0, 44)
        fColumnName = enc.GetString(readBytes, 44, 44)
        fEluentName = enc.GetString(readBytes, 88, 44)
        fEluentNameP2 = enc.GetString(readBytes, 132, 44)
        fFlowCntStr = enc.GetString(readBytes, 176, 84)
        fFlowCntStrP2 = enc.GetString(readBytes, 260, 84)
        fSokuteiTimeStr = enc.GetString(readBytes, 344, 56)
        fAveCntStr = enc.GetString(readBytes, 400, 2)
        fLogFlgStr = enc.GetString(readBytes, 402, 1)
        fComPortStr = enc.GetString(readBytes, 403, 2)
        fMaxDetVolStr = enc.GetString(readBytes, 405, 2)
        fMinDetVolStr = enc.GetString(readBytes, 407, 2)
        fRepeatNumStr = enc.GetString(readBytes, 409, 2)
        fDA0InitValStr = enc.GetString(readBytes, 411, 3)
        fDA1InitValStr = enc.GetString(readBytes, 414, 3)
        ' A flag character of "0" hides the series; anything else keeps the True that s_SetteiRead
        ' set beforehand.
        If enc.GetString(readBytes, 417, 1) = "0" Then
            fSeriesVisible("UV") = False
        End If
        If enc.GetString(readBytes, 418, 1) = "0" Then
            fSeriesVisible("VisIR") = False
        End If
        If enc.GetString(readBytes, 419, 1) = "0" Then
            fSeriesVisible("EC") = False
        End If
    End Sub

    Private Sub ParamStringByteSplit(ByVal readBuf As String)
        Dim enc As Encoding = Encoding.GetEncoding("Shift_JIS")
        Dim readBytes As Byte()
        readBytes = enc.GetBytes(readBuf)
    End Sub

    ''' <summary>
    ''' Writes the fields back in the byte order that SetteiStringByteSplit reads, as one line that
    ''' overwrites the file.
    ''' </summary>
    Public Sub s_SetteiWrite()

        On Error GoTo Err1

        Dim fName As String
        Dim writeBuf As String = ""
        Dim fn As Short

        fName = My.Application.Info.DirectoryPath & "\HPLC_Settei.txt"
        fn = FreeFile()
        FileOpen(fn, fName, OpenMode.Output)

        ' Plain concatenation, so the line parses correctly on the next read only if each string
        ' already has its byte width (44, 84, 84, 56, 2, and so on). A shorter name shifts every
        ' later field.
        writeBuf = fSampleName
        writeBuf = writeBuf & fColumnName
        writeBuf = writeBuf & fEluentName
        writeBuf = writeBuf & fEluentNameP2
        writeBuf = writeBuf & fFlowCntStr
        writeBuf = writeBuf & fFlowCntStrP2
        writeBuf = writeBuf & fSokuteiTimeStr
        writeBuf = writeBuf & fAveCntStr

        If fLogFlg Then
            writeBuf = writeBuf & "1"
        Else
            writeBuf = writeBuf & "0"
        End If

        ' The port is written from the numeric fComPort padded to 2 digits, not from fComPortStr;
        ' for example port 3 becomes "03".
        writeBuf = writeBuf & Format(fComPort, "00")
        writeBuf = writeBuf & fMaxDetVolStr
        writeBuf = writeBuf & fMinDetVolStr
        writeBuf = writeBuf & fRepeatNumStr '2017.11.20 追加
        writeBuf = writeBuf & fDA0InitValStr '//2019.12.09 追加
        writeBuf = writeBuf & fDA1InitValStr '//2019.12.09 追加
        ' One "0" or "1" per dictionary entry, written in enumeration order, which must line up
        ' with the UV, VisIR, EC positions the reader checks.
        For Each pair In fSeriesVisible
            writeBuf &= Convert.ToInt32(pair.Value).ToString
        Next
        PrintLine(fn, writeBuf)
        FileClose(fn)

Err0:
        Exit Sub

Err1:
        FileClose(fn)
        s_LogKado("s_SetteiWrite Error [" & Err.Number & "] [" & Err.Description & "]", 0)
        Resume Err0
    End Sub
    ''' <summary>
    ''' Writes the parameter line: the names, flow and time strings, six 4-digit repeat values
    ''' (fRepeatFlowCnt and fRepeatFlowCntP2 each fill two slots, then "0000" and the repeat time),
    ''' then the average count, detector limits and repeat count.
    ''' </summary>
    Public Sub s_ParameterWrite()

        On Error GoTo Err1

        Dim fName As String
        Dim writeBuf As String = ""
        Dim fn As Short

        fName = My.Application.Info.DirectoryPath & "\HPLC_SParameter.txt"
        fn = FreeFile()
        FileOpen(fn, fName, OpenMode.Output)

        writeBuf = fSampleName
        writeBuf = writeBuf & fColumnName
        writeBuf = writeBuf & fEluentName
        writeBuf = writeBuf & fEluentNameP2 '2017.09.27 追加
        writeBuf = writeBuf & fFlowCntStr
        writeBuf = writeBuf & fFlowCntStrP2 '2017.09.27 追加
        writeBuf = writeBuf & fSokuteiTimeStr
        ' Format$ with "0000" pads to 4 digits, for example 250 becomes "0250"; a value of 10000
        ' or more widens the field and shifts what follows.
        writeBuf = writeBuf & Format$(fRepeatFlowCnt, "0000") '2017.11.20 追加
        writeBuf = writeBuf & Format$(fRepeatFlowCnt, "0000") '2017.11.20 追加
        writeBuf = writeBuf & Format$(fRepeatFlowCntP2, "0000") '2017.11.20 追加
        writeBuf = writeBuf & Format$(fRepeatFlowCntP2, "0000") '2017.11.20 追加
        writeBuf = writeBuf & "0000" '2017.11.20 追加
        writeBuf = writeBuf & Format$(fRepeatSokuteiTime, "0000") '2017.11.20 追加
        writeBuf = writeBuf & fAveCntStr
        writeBuf = writeBuf & fMaxDetVolStr
        writeBuf = writeBuf & fMinDetVolStr
        writeBuf = writeBuf & fRepeatNumStr '2017.11.20 追加
        PrintLine(fn, writeBuf)
        FileClose(fn)

Err0:
        Exit Sub

Err1:
        FileClose(fn)
        s_LogKado("s_ParameterWrite Error [" & Err.Number & "] [" & Err.Description & "]", 0)
        Resume Err0
    End Sub
    ''' <summary>
    ''' Reads the first field of the parameter file, then rebuilds the step arrays, the maximum time
    ''' and the average count from the module string fields.
    ''' </summary>
    Public Sub s_ParameterRead()

        On Error GoTo Err1

        Dim fName As String
        Dim readBuf As String = ""
        Dim fn As Short

        fName = My.Application.Info.DirectoryPath & "\HPLC_SParameter.txt"
        fn = FreeFile()
        FileOpen(fn, fName, OpenMode.Input)
        ' Unlike LineInput, Input stops at the first comma or at quote handling, so only the first
        ' delimited field reaches readBuf.
        Input(fn, readBuf)
        FileClose(fn)

        ParamStringByteSplit(readBuf)

        ' The Set* routines read fFlowCntStr, fFlowCntStrP2 and fSokuteiTimeStr directly, so the
        ' arrays reflect those fields as they are when this runs.
        SetFlowCnt(fFlowCntStr)
        SetFlowCntP2(fFlowCntStrP2)
        SetSokuteiTime(fSokuteiTimeStr)
        fMaxSokuteiTime = GetMaxSokuteiTime()
        fAveCnt = Val(fAveCntStr)

Err0:
        Exit Sub

Err1:
        FileClose(fn)
        s_LogKado("s_ParameterRead Error [" & Err.Number & "] [" & Err.Description & "]", 0)
        Resume Err0

    End Sub
    ''' <summary>
    ''' Writes one measurement result as CSV: four name lines, a step table, a line with repeat
    ''' count, end state and detector, a column header, and then DataCnt data rows whose columns
    ''' depend on pmode.
    ''' </summary>
    Public Sub s_DataWrite(ByVal fName As String)
        Dim writeBuf As String = ""
        Dim fn As Short
        Dim j As Integer
        Dim i As Integer

        On Error GoTo Err1

        fn = FreeFile()
        FileOpen(fn, fName, OpenMode.Output)
        ' Trim removes the padding that keeps the names at fixed width in the settings line.
        PrintLine(fn, "サンプル名称," & Trim(fSampleName))
        PrintLine(fn, "カラム名称," & Trim(fColumnName))
        PrintLine(fn, "溶離液(P1)," & Trim(fEluentName)) '2017.09.27 追加
        PrintLine(fn, "溶離液(P2)," & Trim(fEluentNameP2)) '2017.09.27 追加

        writeBuf = "ステップ,測定時間(Sec),P1流量(μL/min),P2流量(μL/min)" '2017.09.27 修正
        PrintLine(fn, writeBuf)
        ' Row 0 holds slot 0. Each following row numbered 1 to 7 holds an odd slot j = 1, 3, …,
        ' 13, so 8 step rows are written in all.
        writeBuf = "0,"
        writeBuf = writeBuf & fSokuteiTime(0).ToString
        writeBuf = writeBuf & "," & fFlowCnt(0).ToString
        writeBuf = writeBuf & "," & fFlowCntP2(0).ToString '2017.09.27 追加
        PrintLine(fn, writeBuf)
        i = 1
        For j = 1 To SokuteiPointNum - 1 Step 2
            writeBuf = ""
            writeBuf = writeBuf & i.ToString
            writeBuf = writeBuf & "," & fSokuteiTime(j).ToString
            writeBuf = writeBuf & "," & fFlowCnt(j).ToString
            writeBuf = writeBuf & "," & fFlowCntP2(j).ToString '2017.09.27 追加
            PrintLine(fn, writeBuf)
            i = i + 1
        Next
        writeBuf = "延長回数,終了状態,検出器"
        PrintLine(fn, writeBuf)
        ' The extension count is the repeat count minus one; for example fRepeatNumStr "03" writes
        ' 2.
        writeBuf = (Val(fRepeatNumStr) - 1).ToString & "," '2017.11.29 追加
        ' SokuteiState 7 is written as an error stop and 8 as a stop; any other state is written
        ' as a normal end.
        If SokuteiState = 7 Then
            writeBuf = writeBuf & "エラー測定停止"
        ElseIf SokuteiState = 8 Then
            writeBuf = writeBuf & "測定停止"
        Else
            writeBuf = writeBuf & "測定終了"
        End If
        ' pmode 1/2 and 5/6 write DarkData, UV and Vis columns; 3/4 write EC, temperature and
        ' absolute values; 7/9 and 8/10 write ECData, UV and Vis. Any other pmode writes no
        ' detector label or data rows.
        If pmode = 1 Or pmode = 2 Then
            writeBuf = writeBuf & ",UV/Vis"
            PrintLine(fn, writeBuf)
            writeBuf = "電気伝導度[mV],UV測定OD値,可視測定OD値"
            PrintLine(fn, writeBuf)
            ' Rows run from 0 to DataCnt - 1; DataCnt 0 writes only the headers.
            For j = 0 To DataCnt - 1
                writeBuf = DarkData(j).ToString("g")
                writeBuf = writeBuf & ","
                writeBuf = writeBuf & UVData(j).ToString("g")
                writeBuf = writeBuf & ","
                writeBuf = writeBuf & VisData(j).ToString("g")
                PrintLine(fn, writeBuf)
            Next
        ElseIf pmode = 5 Or pmode = 6 Then
            writeBuf = writeBuf & ",UV/NIR"
            PrintLine(fn, writeBuf)
            writeBuf = "電気伝導度[mV],UV測定OD値,NIR測定OD値"
            PrintLine(fn, writeBuf)
            For j = 0 To DataCnt - 1
                writeBuf = DarkData(j).ToString("g")
                writeBuf = writeBuf & ","
                writeBuf = writeBuf & UVData(j).ToString("g")
                writeBuf = writeBuf & ","
                writeBuf = writeBuf & VisData(j).ToString("g")
                PrintLine(fn, writeBuf)
            Next
        ElseIf pmode = 3 Or pmode = 4 Then
            writeBuf = writeBuf & ",EC"
            PrintLine(fn, writeBuf)
            writeBuf = "電気伝導度[mV],温度[℃],測定データ絶対値"
            PrintLine(fn, writeBuf)
            For j = 0 To DataCnt - 1
                writeBuf = ECData(j).ToString("g")
                writeBuf = writeBuf & ","
                writeBuf = writeBuf & ECTempData(j).ToString("g")
                writeBuf = writeBuf & ","
                writeBuf = writeBuf & ECAbsoluteData(j).ToString("g")
                PrintLine(fn, writeBuf)
            Next
        ElseIf pmode = 7 Or pmode = 9 Then
            writeBuf = writeBuf & ",UV/可視/EC"
            PrintLine(fn, writeBuf)
            writeBuf = "電気伝導度[mV],UV測定OD値,可視測定OD値"
            PrintLine(fn, writeBuf)
            For j = 0 To DataCnt - 1
                writeBuf = ECData(j).ToString("g")
                writeBuf = writeBuf & ","
                writeBuf = writeBuf & UVData(j).ToString("g")
                writeBuf = writeBuf & ","
                writeBuf = writeBuf & VisData(j).ToString("g")
                PrintLine(fn, writeBuf)
            Next
        ElseIf pmode = 8 Or pmode = 10 Then
            writeBuf = writeBuf & ",UV/NIR/EC"
            PrintLine(fn, writeBuf)
            writeBuf = "電気伝導度[mV],UV測定OD値,NIR測定OD値"
            PrintLine(fn, writeBuf)
            For j = 0 To DataCnt - 1
                writeBuf = ECData(j).ToString("g")
                writeBuf = writeBuf & ","
                writeBuf = writeBuf & UVData(j).ToString("g")
                writeBuf = writeBuf & ","
                writeBuf = writeBuf & VisData(j).ToString("g")
                PrintLine(fn, writeBuf)
            Next
        End If
        FileClose(fn)

Err0:
        Exit Sub
Err1:
        FileClose(fn)
        ' Error 9 (subscript out of range) closes the file without being logged, so a data row
        ' loop that indexes past its array ends quietly.
        If Err.Number <> 9 Then
            s_LogKado("s_DataWrite Error [" & Err.Number & "] [" & Err.Description & "]", 0)
        End If
        Resume Err0
    End Sub

    ''' <summary>
    ''' Maps an error code to a message and, for most codes, appends a timestamped entry to the
    ''' ring-buffered error log, returning the message.
    ''' </summary>
    Public Function s_LogErrR(ByVal sErrCode As String) As String

        On Error GoTo Err0

        Dim fName As String
        fName = My.Application.Info.DirectoryPath & dataDName & errFName
        Dim fn As Short

        Dim sErrMsg As String
        Dim sStartp As Integer
        Dim sEndp As Integer
        Dim sReadp As Integer
        Dim sWritep As Integer

        ' Val reads leading digits, so "0401" and "401" both select case 401, while a code with no
        ' leading digits falls to Case Else.
        Select Case Val(sErrCode)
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
            Case 108
                sErrMsg = "パラメータ計算中"
                ' Code 108 returns at once, so it is never written to the log.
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
            Case 600
                sErrMsg = "測定値がスケールオーバーしています"
            Case 888
                ' Code 888 is a progress notice that is also not logged. Each call counts one
                ' pass, and the message changes when the count reaches the repeat number; for
                ' example, with fRepeatNumStr "02" the second call returns the ending message.
                SokuteiCnt += 1
                If SokuteiCnt = Val(fRepeatNumStr) Then '//2017.11.29 追加
                    sErrMsg = "終了処理中です"
                Else
                    sErrMsg = "吸引中です"
                End If
                Return sErrMsg
            Case 501
                sErrMsg = "DIP SW 設定エラー"
                ' Code 501 also sets pmode to 100, which matches none of the pmode branches in
                ' this module.
                pmode = 100
            Case Else
                sErrMsg = "未定義エラー"
        End Select

        With errd
            ' The pattern yields 19 characters plus a trailing space, which fills the 20-character
            ' field exactly.
            .sDateTime = Format$(Now, "yyyy/MM/dd HH:mm:ss ")
            .sCode = sErrCode
            .sErr = sErrMsg
            .sCrLf = vbCrLf
        End With

        fn = FreeFile()
        ' Record length is Len(errd), 64, and header and entries share it, so record 1 is the
        ' header and entries occupy records 2 onward.
        FileOpen(fn, fName, OpenMode.Random, , , Len(errd))

        ' If the file has no header yet, the pointer fields are empty, CInt fails, and control
        ' goes to Err0, so the message is returned without an entry being written.
        FileGet(fn, errh, 1)
        sStartp = CInt(errh.sStartp)
        sEndp = CInt(errh.sEndp)
        sReadp = CInt(errh.sReadp)
        sWritep = CInt(errh.sWritep)

        ' Entries are written at pointer + 1 because record 1 is the header. With the defaults
        ' from s_LogErrInit (start 1, end 10000), entries use records 2 to 10001.
        FilePut(fn, errd, sWritep + 1)
        sWritep = sWritep + 1
        ' Wraps the write pointer. For example, after writing at pointer 10000 it becomes 10001,
        ' which is greater than the end of 10000, so it returns to 1.
        If sWritep > sEndp Then
            sWritep = sStartp
        End If
        errh.sWritep = Format$(sWritep, "00000")

        ' When the write pointer catches up with the read pointer, the read pointer moves ahead
        ' one, also wrapping past the end, so the oldest entry is dropped rather than overwritten
        ' while unread.
        If sWritep = sReadp Then
            sReadp = sReadp + 1
            If sReadp > sEndp Then
                sReadp = sStartp
            End If
            errh.sReadp = Format$(sReadp, "00000")
        End If

        FilePut(fn, errh, 1)

' On any file error, control also lands here, so the file is closed and the message is returned
' whether or not the entry was written.
Err0:
        FileClose(fn)
        s_LogErrR = sErrMsg
        Exit Function
    End Function

    ''' <summary>
    ''' Creates the Data folder and, only if the error log file does not exist, writes a header with
    ''' start 1, end 10000 and both pointers at 1. An existing log keeps its pointers.
    ''' </summary>
    Public Sub s_LogErrInit()
        On Error GoTo Err1

        Dim fName As String
        Dim fn As Short

        Dim tmpBuf As String
        tmpBuf = My.Application.Info.DirectoryPath & dataDName

        Dim dName As String
        ' Dir$ with vbDirectory returns an empty string when the folder is absent, which triggers
        ' MkDir.
        dName = Dir$(tmpBuf, vbDirectory)
        If dName = "" Then MkDir(tmpBuf)

        fName = My.Application.Info.DirectoryPath & dataDName & errFName

        ' 2021.03.29 なぜか必ず作り直していた⇒作り直さないように修正
        dName = Dir$(fName)
        If dName = "" Then
            With errh
                .sStartp = Format$(1, "00000")
                .sEndp = Format$(10000, "00000")
                .sReadp = Format$(1, "00000")
                .sWritep = Format$(1, "00000")
                .sDummy = Space(42)
                .sCrLf = vbCrLf
            End With

            fn = FreeFile()
            ' The header is written with the entry record length so that s_LogErrR, which opens
            ' the file with Len(errd), reads it back at the same offsets.
            FileOpen(fn, fName, OpenMode.Random, , , Len(errd))

            FilePut(fn, errh, 1)

            FileClose(fn)
        End If

Err0:
        Exit Sub
Err1:
        FileClose(fn)
        Resume Err0
    End Sub

    ' ANSI (Shift_JIS) に変換し、半角1、全角2としてバイト数を数える。
    Public Function SubstringByte(ByVal readBuf As String, ByVal scol As Integer, ByVal clen As Integer) As String
        ' Returns the substring at byte offset scol with byte length clen in Shift_JIS, where
        ' single-byte characters count 1 and double-byte characters count 2, and replaces a
        ' character split at either end with a trailing space.
        Dim enc As Encoding = Encoding.GetEncoding("Shift_JIS")
        Dim readBytes As Byte()
        readBytes = enc.GetBytes(readBuf)
        ' A start at or past the end returns an empty string; for example, a 3-byte buffer with
        ' scol 3 gives "".
        If readBytes.Length < scol + 1 Then
            Return ""
        End If
        ' The length is clipped to the bytes available; for example, "AB" with scol 1 and clen 5
        ' becomes clen 1 and returns "B".
        If readBytes.Length < scol + clen Then
            clen = readBytes.Length - scol
        End If
        Dim ret As String = enc.GetString(readBytes, scol, clen)

        ' 全角文字が切り離された場合に補正する。
        ' 1. 切れたバイトから開始バイトを求める
        Dim top As String = enc.GetString(readBytes, 0, scol + 1)
        ' Decoding bytes 0 to scol gives a string whose last character is the one containing byte
        ' scol, so topChar is the source character at the cut. If it differs from the first
        ' decoded character, the cut fell inside a double-byte character.
        Dim topChar As Char = readBuf.Chars(top.Length - 1)

        ' 2. 切れた先頭が2バイト目なら半角空白を前に付与する
        If 0 < ret.Length AndAlso Not topChar = ret.Chars(0) Then
            ' Drops the broken first character and pads with a space at the end, keeping the
            ' character count.
            ret = ret.Substring(1)
            ret &= " "
        End If

        ' 1. 切れたバイトから開始バイトを求める
        Dim tail As String = enc.GetString(readBytes, 0, scol + clen)
        ' Same test at the end: decoding bytes 0 to scol+clen-1 gives the source character that
        ' holds the last byte taken.
        Dim tailChar As Char = readBuf.Chars(tail.Length - 1)

        ' 2. 切れた末端が2バイト目なら半角空白を後ろに付与する
        If 0 < ret.Length AndAlso Not tailChar = ret.Chars(ret.Length - 1) Then
            ' Drops the broken last character and appends a space.
            ret = ret.Substring(0, ret.Length - 1)
            ret &= " "
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Reads 7 lines of the standard list. Byte 0 goes to r01 and byte 1 to r02. When r02 is 1,
    ''' bytes 2 to 21 go to r1 and the rest of the line, up to its first comma, goes to r2. Arrays
    ''' are reference types, so the caller sees these element writes.
    ''' </summary>
    Public Function s_StdListRead(ByVal r01() As Integer, r02() As Integer, ByVal r1() As String, ByVal r2() As String) As Integer
        Dim enc As Encoding = Encoding.GetEncoding("Shift_JIS")

        On Error GoTo Err1

        Dim fName As String
        Dim readBuf As String = ""
        Dim fn As Short
        Dim idx As Integer
        Dim dmy() As String

        fName = My.Application.Info.DirectoryPath & "\HPLC_StdList.txt"
        fn = FreeFile()
        FileOpen(fn, fName, OpenMode.Input)
        For idx = 0 To 6
            readBuf = LineInput(fn)
            Dim readBytes As Byte()
            readBytes = enc.GetBytes(readBuf)
            ' Val of a single byte gives 0 for a non-digit, so a blank flag reads as 0.
            r01(idx) = CInt(Val(enc.GetString(readBytes, 0, 1)))
            r02(idx) = CInt(Val(enc.GetString(readBytes, 1, 1)))
            ' Lines whose second flag is not 1 leave that index of r1 and r2 untouched.
            If r02(idx) = 1 Then
                r1(idx) = enc.GetString(readBytes, 2, 20)
                r2(idx) = enc.GetString(readBytes, 22, readBytes.Length - 22)
                dmy = Split(r2(idx), ",")
                r2(idx) = dmy(0)
            End If
        Next

Err0:
        FileClose(fn)
        ' Returns 7 after a full read (the For loop leaves idx one past 6); on an error it returns
        ' the index of the line being processed when reading stopped.
        s_StdListRead = idx
        Exit Function
Err1:
        Resume Err0
    End Function

    ''' <summary>
    ''' Reads a saved data file back into the Std*DataRead arrays. It skips the header lines
    ''' according to which layout the first lines show, then parses data rows by pmode, leaving the
    ''' row count in dCnt.
    ''' </summary>
    Public Sub s_DataRead(ByVal fName As String, ByRef dCnt As Integer)

        On Error GoTo Err1

        Dim fn As Short
        Dim dmy() As String
        Dim readBuf As String = ""
        dCnt = 0

        fn = FreeFile()
        FileOpen(fn, fName, OpenMode.Input)

        ' Trailing commas are removed, so a first line of "サンプル名称," (an empty sample name) matches
        ' the name-on-its-own-line layout.
        readBuf = LineInput(fn).TrimEnd(",")

        If readBuf = "サンプル名称" Then
            readBuf = LineInput(fn)
            readBuf = LineInput(fn) 'サンプル名称読込
            If (readBuf = "P1溶離液") Then
                readBuf = LineInput(fn)
                readBuf = LineInput(fn)
                readBuf = LineInput(fn)
                readBuf = LineInput(fn)
                readBuf = LineInput(fn)
                readBuf = LineInput(fn)
                readBuf = LineInput(fn)
                readBuf = LineInput(fn)
                readBuf = LineInput(fn)
                readBuf = LineInput(fn)
                readBuf = LineInput(fn)
                readBuf = LineInput(fn)
                readBuf = LineInput(fn)
            Else
                'ver 1.2以下 2017.09.27以前
                readBuf = LineInput(fn)
                readBuf = LineInput(fn)
                If readBuf = "流量(μL／ｍ),測定時間(Sec),終了状態" Then
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                ElseIf readBuf = "ステップ,開始流量(μL/min),終了流量(μL/min),動作開始時間(Sec),動作終了時間(Sec)" Then
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                ElseIf readBuf = "ステップ,流量(μL/min),測定時間(Sec)" Then
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                End If
            End If
        Else
            readBuf = LineInput(fn)
            ' IndexOf is zero-based and Mid is one-based, so Mid(…, 1, IndexOf(",")) returns
            ' exactly the text before the first comma; for example "カラム名称,X" gives "カラム名称". A line
            ' without a comma gives -1, and Mid raises an error.
            readBuf = Mid(readBuf, 1, readBuf.IndexOf(","))
            If readBuf = "カラム名称" Then
                readBuf = LineInput(fn)
                ' The layout written by s_DataWrite puts "溶離液(P1),…" here, which does not match,
                ' so it takes the Else branch.
                If readBuf = "溶離液" Then
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                Else
                    'ver 1.2以下 2017.09.27以前
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                    readBuf = LineInput(fn)
                End If
            Else
                readBuf = LineInput(fn)
            End If
        End If

        ' Each Do loop has no exit test; it ends when LineInput or an array store raises an error,
        ' which sends control to Err1. dCnt therefore counts the rows stored before that point.
        If pmode = 1 Or pmode = 2 Then
            Do
                readBuf = LineInput(fn)
                dmy = Split(readBuf, ",")
                ' Column 0 is skipped for UV/Vis and UV/NIR files; columns 1 and 2 hold the two OD
                ' values.
                StdUVDataRead(dCnt) = Val(dmy(1))
                StdVisDataRead(dCnt) = Val(dmy(2))
                dCnt = dCnt + 1
            Loop
        End If
        If pmode = 5 Or pmode = 6 Then
            Do
                readBuf = LineInput(fn)
                dmy = Split(readBuf, ",")
                StdUVDataRead(dCnt) = Val(dmy(1))
                StdVisDataRead(dCnt) = Val(dmy(2))
                dCnt = dCnt + 1
            Loop
        End If
        If pmode = 3 Or pmode = 4 Then
            Do
                readBuf = LineInput(fn)
                dmy = Split(readBuf, ",")
                ' EC files keep only column 0. The 7 to 10 branch below takes all three columns.
                StdECDataRead(dCnt) = Val(dmy(0))
                dCnt = dCnt + 1
            Loop
        End If
        If pmode = 7 Or pmode = 8 Or pmode = 9 Or pmode = 10 Then
            Do
                readBuf = LineInput(fn)
                dmy = Split(readBuf, ",")
                StdECDataRead(dCnt) = Val(dmy(0))
                StdUVDataRead(dCnt) = Val(dmy(1))
                StdVisDataRead(dCnt) = Val(dmy(2))
                dCnt = dCnt + 1
            Loop
        End If
        FileClose(fn)

Err0:
        Exit Sub
Err1:
        FileClose(fn)
        s_LogKado("s_DataRead Error [" & Err.Number & "] [" & Err.Description & "]", 0)
        Resume Err0
    End Sub

    ''' <summary>
    ''' Slot i is characters 6i+1 to 6i+6 of fFlowCntStr; for example slot 2 is characters 13 to 18.
    ''' The buf argument is replaced on each pass, so the source is always the module field. Slot 14
    ''' lies past the 84-character string, Mid returns an empty string, and Val gives 0.
    ''' </summary>
    Public Sub SetFlowCnt(ByVal buf As String)
        Dim i As Integer
        For i = 0 To SokuteiPointNum
            buf = Mid(fFlowCntStr, (i * 6) + 1, 6)
            fFlowCnt(i) = Val(buf)
        Next i
    End Sub
    Public Sub SetFlowCntP2(ByVal buf As String)
        Dim i As Integer
        For i = 0 To SokuteiPointNum
            buf = Mid(fFlowCntStrP2, (i * 6) + 1, 6)
            fFlowCntP2(i) = Val(buf)
        Next i
    End Sub

    ''' <summary>
    ''' Same slicing with 4-character slots; slot 1 is characters 5 to 8, and slot 14 becomes 0.
    ''' </summary>
    Public Sub SetSokuteiTime(ByVal buf As String)
        Dim i As Integer
        For i = 0 To SokuteiPointNum
            buf = Mid(fSokuteiTimeStr, (i * 4) + 1, 4)
            fSokuteiTime(i) = Val(buf)
        Next i
    End Sub

    ''' <summary>
    ''' Scans fSokuteiTime from index 14 down. The first nonzero value is the last end time, and the
    ''' repeat passes are added to it. For example, a last time of 600, fRepeatNumStr "03" and
    ''' fRepeatSokuteiTime 600 give 600 + 2*600 = 1800. With all times zero it returns 0.
    ''' </summary>
    Public Function GetMaxSokuteiTime() As Integer
        Dim i As Integer
        Dim rtnval As Integer
        For i = 0 To SokuteiPointNum
            rtnval = fSokuteiTime(SokuteiPointNum - i)
            If (rtnval <> 0) Then
                rtnval = rtnval + (Val(fRepeatNumStr) - 1) * fRepeatSokuteiTime '2017.11.29
                Return rtnval
            End If
        Next i
        Return 0
    End Function

    ''' <summary>
    ''' Validates the step table and returns the first failing code: 1 or 9 for a flow range, 3 for
    ''' time order, 1 for a missing P1 flow, 8 for a combined flow over the limit, 12 for no
    ''' starting flow, 2 or 6 for an excess volume, 10 or 11 for too little volume, 5 for the total
    ''' time, 13 for detector values, and 0 when all pass. It may also shorten fRepeatSokuteiTime.
    ''' </summary>
    Public Function CheckParameter() As Integer
        Dim i As Integer
        Dim f1 As Double
        Dim f2 As Double
        Dim fd As Double
        Dim v As Double = 0.0
        Dim v2 As Double = 0.0
        Dim fv As Double = 0.0
        Dim rangecheck As Boolean = False

        ' Refreshes the repeat values from the current arrays so that the volume and time checks
        ' below use them.
        SetRepeatParam() '2017.09.27 繰返しParam設定

        'ステップ流量合計チェック 0<=fFlowCnt[i]<=MAX_FLOWCNT
        For i = 0 To SokuteiPointNum - 1
            ' With MIN_FLOWCNT at 0, the second test catches only negative values; zero is allowed
            ' as an empty slot.
            If fFlowCnt(i) > MAX_FLOWCNT Or (fFlowCnt(i) < MIN_FLOWCNT And fFlowCnt(i) <> 0) Then
                rangecheck = True
                Exit For
            End If
            If pmode = 2 Or pmode = 4 Or pmode = 6 Or pmode = 9 Or pmode = 10 Then
                If fFlowCntP2(i) > MAX_FLOWCNT Or (fFlowCntP2(i) < MIN_FLOWCNT And fFlowCntP2(i) <> 0) Then
                    rangecheck = True
                    Exit For
                End If
            End If
        Next i
        If (rangecheck) Then
            ' Single-pump modes report code 1 and dual-pump modes code 9 for the same range
            ' failure.
            If pmode = 1 Or pmode = 3 Or pmode = 5 Or pmode = 7 Or pmode = 8 Then
                Return 1 '流量設定 0<=fFlowCnt<=MAX_FLOWCNT
            Else
                Return 9 '流量設定 0<=fFlowCnt<=MAX_FLOWCNT
            End If
        Else
            ' Walks the pairs (0,1), (2,3), …, (12,13). A pair whose second time is not greater
            ' than its first is accepted only as the end of the table: slot 1 must be set, the
            ' second slot must carry no time past pair 0 and no flow, and the next pair's second
            ' slot must be empty.
            For i = 0 To SokuteiPointNum - 2 Step 2
                If (fSokuteiTime(i + 1) - fSokuteiTime(i)) < 1 Then
                    ' For example, times 0 and 0 in pair (0,1) fail here because fSokuteiTime(1)
                    ' is 0.
                    If fSokuteiTime(1) = 0 Or (i >= 2 And fSokuteiTime(i + 1) <> 0) Then
                        Return 3 '測定時間設定
                    End If
                    If fFlowCnt(i + 1) <> 0 Or fFlowCntP2(i + 1) <> 0 Then
                        Return 3
                    End If
                    If i < 12 Then
                        If fSokuteiTime(i + 3) <> 0 Or fFlowCnt(i + 3) <> 0 Or fFlowCntP2(i + 3) <> 0 Then
                            Return 3
                        End If
                    End If
                End If
            Next i

            If pmode = 1 Or pmode = 3 Or pmode = 5 Or pmode = 7 Or pmode = 8 Then
                For i = 0 To SokuteiPointNum - 1
                    If fFlowCnt(i) > 0 Then
                    Else
                        If i = 0 Or fSokuteiTime(i) <> 0 Then
                            Return 1
                        End If
                    End If
                Next i
            End If

            ' In dual-pump modes the two flows of one slot together may not exceed MAX_FLOWCNT;
            ' for example 1500 + 600 = 2100 returns 8.
            If pmode = 2 Or pmode = 4 Or pmode = 6 Or pmode = 9 Or pmode = 10 Then
                For i = 0 To SokuteiPointNum - 1
                    If (fFlowCnt(i) + fFlowCntP2(i)) > MAX_FLOWCNT Then
                        Return 8
                    End If
                Next i
            End If

            '//2019.12.13　DualPumpPmodeでP1 OFF P2 ON の場合レンジエラーになるため修正
            ' ///////////////////////////////////////////////////////////////////
            If pmode = 2 Or pmode = 4 Or pmode = 6 Or pmode = 9 Or pmode = 10 Then
                ' A dual-pump run needs at least one pump flowing at slot 0, while either pump
                ' alone may be zero.
                If fFlowCnt(0) = 0 And fFlowCntP2(0) = 0 Then
                    Return 12
                End If
            End If
            '////////////////////////////////////////////////////////////////////

            For i = 0 To SokuteiPointNum - 2
                ' Trapezoid volume for each pair (i, i+1). The extra i = i + 1 in the body makes
                ' the loop step by 2. Flow is divided by 60 to get μL per second. For example, 600
                ' at both ends over 300 seconds gives 10*300 = 3000 μL.
                f1 = fFlowCnt(i) / 60
                f2 = fFlowCnt(i + 1) / 60
                fd = fSokuteiTime(i + 1) - fSokuteiTime(i)
                v = v + (f1 * fd) + (f2 - f1) * fd / 2
                If v >= TOTAL_FLOW_VOLUME Then
                    Return 2 'このパラメータでは最大吐出量を超えます。
                End If
                '//2017.11.28 UPD START
                If Val(fRepeatNumStr) > 1 Then
                    ' With repeats, the last pair is the one at slot 12 or the one whose next
                    ' start slot has neither flow nor time. Its end flow times its end time value
                    ' is kept in v2, and the loop stops.
                    If i >= 12 OrElse (fFlowCnt(i + 2) = 0 And fSokuteiTime(i + 2) = 0) Then
                        fd = fSokuteiTime(i + 1)
                        v2 = f2 * fd
                        Exit For
                    End If
                End If
                '//2017.11.28 UPD END
                i = i + 1
            Next i

            ' f2PmodePumpFlg 2 is set when P1 is all zero and P2 is not, so the low-volume test
            ' for P1 is skipped in that case; 1006 skips P2 in the same way when the flag is 1.
            If v < MIN_FLOW_VOLUME And f2PmodePumpFlg <> 2 Then
                Return 10 '吐出量が50μL未満です。
            End If
            ' P2 reuses v from zero with the same pairing and repeat handling, storing its repeat
            ' volume in fv.
            If pmode = 2 Or pmode = 4 Or pmode = 6 Or pmode = 9 Or pmode = 10 Then
                v = 0.0
                For i = 0 To SokuteiPointNum - 2
                    f1 = fFlowCntP2(i) / 60
                    f2 = fFlowCntP2(i + 1) / 60
                    fd = fSokuteiTime(i + 1) - fSokuteiTime(i)
                    v = v + (f1 * fd) + (f2 - f1) * fd / 2
                    If v >= TOTAL_FLOW_VOLUME Then
                        Return 6 'このパラメータでは最大吐出量を超えます。 For Pump2
                    End If
                    '//2017.11.28 UPD START
                    If Val(fRepeatNumStr) > 1 Then
                        If i >= 12 OrElse (fFlowCntP2(i + 2) = 0 And fSokuteiTime(i + 2) = 0) Then
                            fd = fSokuteiTime(i + 1)
                            fv = f2 * fd
                            Exit For
                        End If
                    End If
                    '//2017.11.28 UPD END
                    i = i + 1
                Next i
            End If
            If v < MIN_FLOW_VOLUME And f2PmodePumpFlg <> 1 Then
                Return 11 '吐出量が50μL未満です。 For Pump2
            End If

            ' When the repeat volume reaches the ceiling, the repeat time is cut to the seconds
            ' that 10500 μL lasts at the repeat flow; for example, a flow of 1200 (20 μL/s) gives
            ' Int(10500/20) = 525.
            If v2 >= TOTAL_FLOW_VOLUME Then
                fRepeatSokuteiTime = Int(TOTAL_FLOW_VOLUME / (fRepeatFlowCnt / 60))
            ElseIf pmode = 2 Or pmode = 4 Or pmode = 6 Or pmode = 9 Or pmode = 10 Then
                If fv >= TOTAL_FLOW_VOLUME Then
                    fRepeatSokuteiTime = Int(TOTAL_FLOW_VOLUME / (fRepeatFlowCntP2 / 60))
                End If
            End If

            ' Recomputed after the possible repeat time change, so the limit test sees the
            ' shortened total.
            fMaxSokuteiTime = GetMaxSokuteiTime()
            If fMaxSokuteiTime > TOTAL_SOKUTEI_TIME_LIMIT Then
                Return 5 '測定時間が制限を超過しています.
            End If

            ' With Option Strict Off, the strings are compared as numbers against 33. "32"
            ' passes and "34" fails. A non-numeric string raises a cast error to the caller.
            If (fMaxDetVolStr > DET_VAL_LIMIT) Or (fMinDetVolStr > DET_VAL_LIMIT) Then
                Return 13 '検出器の値が異常です。
            End If

        End If
        Return 0 'parameter OK
    End Function

    ''' <summary>
    ''' With more than one repeat, copies the time and both flows of the last slot (searching 13
    ''' down to 0) whose time is nonzero; otherwise it clears all three. If every time is zero with
    ''' repeats, the previous values stay.
    ''' </summary>
    Private Sub SetRepeatParam()
        Dim i As Integer
        If Val(fRepeatNumStr) > 1 Then
            For i = SokuteiPointNum - 1 To 0 Step -1
                If fSokuteiTime(i) <> 0 Then
                    fRepeatSokuteiTime = fSokuteiTime(i)
                    fRepeatFlowCnt = fFlowCnt(i)
                    fRepeatFlowCntP2 = fFlowCntP2(i)
                    Exit For 'v2.10m+ 2016.11.10
                End If
            Next i
        Else
            fRepeatFlowCnt = 0
            fRepeatFlowCntP2 = 0
            fRepeatSokuteiTime = 0
        End If
    End Sub

    ''' <summary>
    ''' fLongTimeFlg follows fMaxSokuteiTime, so it should be called after that field is updated.
    ''' </summary>
    Public Sub SetLongTimeFlg()
        If fMaxSokuteiTime > LONGTIME_THRESHOLD Then
            fLongTimeFlg = 1
        Else
            fLongTimeFlg = 0
        End If
    End Sub

    ''' <summary>
    ''' Reads the table number, 5 flow lines and 5 comment lines, each written with a trailing comma
    ''' that TrimEnd removes. Any error loads a default table instead.
    ''' </summary>
    Public Sub s_SpeedTableRead()

        On Error GoTo Err1

        Dim fName As String
        Dim readBuf As String = ""
        Dim fn As Short
        Dim i As Short

        fName = My.Application.Info.DirectoryPath & "\HPLC_SpdTable.txt"
        fn = FreeFile()
        FileOpen(fn, fName, OpenMode.Input)
        ' Val reads leading digits, so "01" gives table 1 and a blank line gives 0.
        readBuf = LineInput(fn).TrimEnd(",")
        fSpdTableNo = CShort(Val(readBuf))
        For i = 0 To SPEED_TABLE_TYPE_NUM - 1
            readBuf = LineInput(fn).TrimEnd(",")
            fSpdTableFlowStr(i) = readBuf
        Next i
        For i = 0 To SPEED_TABLE_TYPE_NUM - 1
            readBuf = LineInput(fn).TrimEnd(",")
            fSpdTableCommentStr(i) = readBuf
        Next i
        FileClose(fn)
Err0:
        Exit Sub

Err1:
        FileClose(fn)

        ' Every default flow entry is "000010000050002000", which CheckSpdTable reads as 10, 50
        ' and 2000, an ascending set that passes.
        fSpdTableNo = 1
        For i = 0 To SPEED_TABLE_TYPE_NUM - 1
            fSpdTableFlowStr(i) = "000010000050002000"
        Next i
        fSpdTableCommentStr(0) = "Default"
        For i = 1 To SPEED_TABLE_TYPE_NUM - 1
            fSpdTableCommentStr(i) = ""
        Next i

        s_LogKado("s_SpdTableRead Error [" & Err.Number & "] [" & Err.Description & "]", 0)
        Resume Err0
    End Sub

    ''' <summary>
    ''' Writes the same layout that s_SpeedTableRead expects, adding a trailing comma to every line.
    ''' </summary>
    Public Sub s_SpeedTableWrite()

        On Error GoTo Err1

        Dim fName As String
        Dim writeBuf As String = ""
        Dim fn As Short
        Dim i As Short

        fName = My.Application.Info.DirectoryPath & "\HPLC_SpdTable.txt"
        fn = FreeFile()
        FileOpen(fn, fName, OpenMode.Output)
        ' The table number is padded to 2 digits, for example 1 becomes "01".
        PrintLine(fn, Format$(fSpdTableNo, "00") & ",")
        For i = 0 To SPEED_TABLE_TYPE_NUM - 1
            PrintLine(fn, fSpdTableFlowStr(i) & ",")
        Next i
        For i = 0 To SPEED_TABLE_TYPE_NUM - 1
            PrintLine(fn, fSpdTableCommentStr(i) & ",")
        Next i
        FileClose(fn)
Err0:
        Exit Sub

Err1:
        FileClose(fn)
        s_LogKado("s_SpdTableWrite Error [" & Err.Number & "] [" & Err.Description & "]", 0)
        Resume Err0
    End Sub

    ''' <summary>
    ''' Returns 1 unless each of the 5 flow strings is numeric, 18 characters long, and split into
    ''' three 6-digit fields that do not decrease; otherwise it returns 0.
    ''' </summary>
    Public Function CheckSpdTable() As Integer
        Dim i As Integer
        Dim f1 As Integer
        Dim f2 As Integer
        Dim f3 As Integer

        For i = 0 To SPEED_TABLE_TYPE_NUM - 1
            If IsNumeric(fSpdTableFlowStr(i)) = False Then
                Return 1 'speed tableが数字ではない
            End If
            If Len(fSpdTableFlowStr(i)) <> 18 Then
                Return 1 'speed tableの字数が不正
            End If
        Next i

        For i = 0 To SPEED_TABLE_TYPE_NUM - 1
            ' For example, "000050000010002000" gives 50, 10 and 2000; 50 > 10 returns 1.
            f1 = Val(Mid(fSpdTableFlowStr(i), 1, 6))
            f2 = Val(Mid(fSpdTableFlowStr(i), 7, 6))
            f3 = Val(Mid(fSpdTableFlowStr(i), 13, 6))
            If f1 > f2 Or f2 > f3 Then
                Return 1 'speed tableの設定値が不正 min<initial<max
            End If
        Next i

        Return 0 'speed table ok
    End Function

    ''' <summary>
    ''' Loads the whole EC parameter line. On failure it uses 11 all-zero fields of 9 characters
    ''' each (99 characters), which passes CheckECParameter.
    ''' </summary>
    Public Sub s_ECParameterRead()

        On Error GoTo Err1

        Dim fName As String
        Dim readBuf As String = ""
        Dim fn As Short

        fName = My.Application.Info.DirectoryPath & "\HPLC_ECParameter.txt"
        fn = FreeFile()
        FileOpen(fn, fName, OpenMode.Input)
        fECParameterStr = LineInput(fn)
        FileClose(fn)
Err0:
        Exit Sub

Err1:
        FileClose(fn)
        fECParameterStr = " 00000000 00000000 00000000 00000000 00000000 00000000 00000000 00000000 00000000 00000000 00000000"
        s_LogKado("s_ECParameterRead Error [" & Err.Number & "] [" & Err.Description & "]", 0)
        Resume Err0
    End Sub

    ''' <summary>
    ''' Checks 11 fields of 9 characters: the first character of each field must be a space or "-",
    ''' and the next 8 must each be numeric. Field i starts at character 9i+1, so field 1 starts at
    ''' 10. A string shorter than 99 characters fails, because Mid returns an empty string there.
    ''' </summary>
    Public Function CheckECParameter() As Integer
        Dim i As Integer
        Dim j As Integer
        Dim d As String
        For i = 0 To 10
            d = Mid(fECParameterStr, (i * 9) + 1, 1)
            If d <> " " And d <> "-" Then
                Return 1
            End If
            For j = 2 To 9
                d = Mid(fECParameterStr, (i * 9) + j, 1)
                If IsNumeric(d) = False Then
                    Return 1
                End If
            Next
        Next i
        Return 0 'EC parameter ok
    End Function

    ''' <summary>
    ''' Sets f2PmodePumpFlg by comparing the raw flow strings with 14 zero slots (84 zeros).
    ''' Single-pump modes get 0. In the other modes, P1 zero with P2 nonzero gives 2, P1 nonzero
    ''' with P2 zero gives 1, and both zero or both nonzero give 3.
    ''' </summary>
    Public Sub Set2PmodePumpFlg()
        Dim i As Integer
        Dim sZeroFlowCntStr As String = ""
        For i = 1 To SokuteiPointNum
            sZeroFlowCntStr = sZeroFlowCntStr & "000000"
        Next i
        ' The exact string comparison means a flow string that is not all "0" characters, such as
        ' one with spaces or a different length, counts as nonzero.
        If pmode = 1 Or pmode = 3 Or pmode = 5 Or pmode = 7 Or pmode = 8 Then
            f2PmodePumpFlg = &H0
        ElseIf fFlowCntStr = sZeroFlowCntStr Then
            If fFlowCntStrP2 <> sZeroFlowCntStr Then
                f2PmodePumpFlg = &H2
            Else
                f2PmodePumpFlg = &H3
            End If
        Else
            If fFlowCntStrP2 = sZeroFlowCntStr Then
                f2PmodePumpFlg = &H1
            Else
                f2PmodePumpFlg = &H3
            End If
        End If
    End Sub

End Module
