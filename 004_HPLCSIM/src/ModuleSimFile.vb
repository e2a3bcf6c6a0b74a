' Loads and saves run settings as fixed-width text lines beside the executable, and parses a
' comma-separated data file into the std fields and two sample arrays. s_SetteiRead or
' s_ParameterRead fill the shared f fields, and s_ParameterWrite writes them back as one line that
' s_ParameterRead's offsets expect. s_DataRead first picks one of four header layouts, then
' derives a sample count from it and reads the rows that follow. Each routine catches every error,
' logs it through s_LogKado, and where it reads settings falls back to fixed defaults.
Option Explicit On
Imports System.IO.File
Imports System.IO.Stream


Module ModuleSimFile
    ''' <summary>
    ''' Bounds the first index of stdStepFlowCnt and stdStepSokuteiTime, giving steps 0 to 5.
    ''' </summary>
    Private Const STEP_NUM = 6
    Public fSampleName As String
    Public fColumnName As String
    Public fFlowCntStr As String
    Public fSokuteiTimeStr As String
    Public fFlowCnt As Integer
    Public fSokuteiTime As Integer
    Public fAveCnt As Integer
    Public fLogFlg As Boolean
    Public fComPort As Integer
    ''' <summary>
    ''' Two-character fields; they are written out as they stand, so their width must stay two for
    ''' s_ParameterRead to find them.
    ''' </summary>
    Public fMaxDetVolStr As String
    Public fMinDetVolStr As String


    Public stdSampleName As String
    Public stdColumnName As String
    Public stdEluentName As String
    Public stdFlowCntStr As String
    Public stdSokuteiTimeStr As String
    Public stdFlowCnt As Integer
    Public stdSokuteiTime As Integer
    Public stdDataCntMax As Integer
    Public stdSokuteiState As String
    Public stdRepeatNum As String
    Public stdStepFlg As Boolean
    Public stdRepeatFlg As Boolean

    ''' <summary>
    ''' The second index is column 0 to 4, and different layouts fill different columns: three-step
    ''' files use flow columns 0 and 1 and time columns 2 and 3, six-step files use column 0 of
    ''' both.
    ''' </summary>
    Public stdStepFlowCnt(STEP_NUM - 1, 4) As Integer           'stdStepFlowCnt(x,y)  x:0,1,2,3,4,5 y:0.1.2
    Public stdStepSokuteiTime(STEP_NUM - 1, 4) As Integer


    Public Sub s_SetteiRead()
        On Error GoTo err_end

        Dim wHLine As String = ""
        Dim wPath As String
        Dim wFileNumber As Short

        wPath = My.Application.Info.DirectoryPath & "\HPLC_Settei.txt"
        wFileNumber = FreeFile()
        FileOpen(wFileNumber, wPath, OpenMode.Input)

        Input(wFileNumber, wHLine)
        FileClose(wFileNumber)

        ' Input stops at a comma or line end, so the fixed-width line must hold no comma: name in
        ' columns 1-16, flow in 17-22, time in 23-26, fAveCnt in 27-28, log flag in 29, port in
        ' 30-31, then two optional two-character fields.
        fSampleName = Mid(wHLine, 1, 16)
        fFlowCntStr = Mid(wHLine, 17, 6)
        fFlowCnt = Val(fFlowCntStr)
        fSokuteiTimeStr = Mid(wHLine, 23, 4)
        fSokuteiTime = Val(fSokuteiTimeStr)
        fAveCnt = Val(Mid(wHLine, 27, 2))
        If Mid(wHLine, 29, 1) = "1" Then
            fLogFlg = True
        Else
            fLogFlg = False
        End If
        fComPort = Val(Mid(wHLine, 30, 2))
        ' A line of 31 characters or fewer ends before column 32, so it gets the defaults "32" and
        ' "00".
        If wHLine.Length > 31 Then
            fMaxDetVolStr = Mid(wHLine, 32, 2)
            fMinDetVolStr = Mid(wHLine, 34, 2)
        Else
            fMaxDetVolStr = "32"
            fMinDetVolStr = "00"
        End If

exit_proc:
        Exit Sub
' A missing or unreadable file lands here and every field gets a usable default, so later code can
' read them.
err_end:
        FileClose(wFileNumber)
        fSampleName = "Sample1         "
        fFlowCntStr = "000100"
        fFlowCnt = 100
        fSokuteiTimeStr = "0600"
        fSokuteiTime = 600
        fAveCnt = 5
        fLogFlg = True
        fComPort = 1
        fMaxDetVolStr = "32"
        fMinDetVolStr = "00"

        Call s_LogKado("s_SetteiRead Error [" & Err.Number & "] [" & Err.Description & "]", 0)
        Resume exit_proc

    End Sub

    Public Sub s_ParameterWrite()
        On Error GoTo err_end

        Dim wHLine As String = ""
        Dim wPath As String
        Dim wFileNumber As Short

        wPath = My.Application.Info.DirectoryPath & "\HPLC_SParameter.txt"
        wFileNumber = FreeFile()
        FileOpen(wFileNumber, wPath, OpenMode.Output)

        ' Concatenation keeps each field's width as read, e.g. a 16-character name, "000100",
        ' "0600", "32", "00" give a 30-character line whose fields start at columns 1, 17, 23, 27
        ' and 29.
        wHLine = fSampleName
        wHLine = wHLine & fFlowCntStr
        wHLine = wHLine & fSokuteiTimeStr
        wHLine = wHLine & fMaxDetVolStr
        wHLine = wHLine & fMinDetVolStr

        PrintLine(wFileNumber, wHLine)
        FileClose(wFileNumber)

exit_proc:
        Exit Sub
err_end:
        FileClose(wFileNumber)
        Call s_LogKado("s_ParameterWrite Error [" & Err.Number & "] [" & Err.Description & "]", 0)
        Resume exit_proc

    End Sub

    Public Sub s_ParameterRead()
        On Error GoTo err_end

        Dim wHLine As String = ""
        Dim wPath As String
        Dim wFileNumber As Short

        wPath = My.Application.Info.DirectoryPath & "\HPLC_SParameter.txt"
        wFileNumber = FreeFile()
        FileOpen(wFileNumber, wPath, OpenMode.Input)

        Input(wFileNumber, wHLine)
        FileClose(wFileNumber)

        fSampleName = Mid(wHLine, 1, 16)
        fFlowCntStr = Mid(wHLine, 17, 6)
        fFlowCnt = Val(fFlowCntStr)
        fSokuteiTimeStr = Mid(wHLine, 23, 4)
        fSokuteiTime = Val(fSokuteiTimeStr)
        ' A 26-character line predates the two trailing fields, so they take the same defaults as
        ' s_SetteiRead.
        If wHLine.Length > 26 Then
            fMaxDetVolStr = Mid(wHLine, 27, 2)
            fMinDetVolStr = Mid(wHLine, 29, 2)
        Else
            fMaxDetVolStr = "32"
            fMinDetVolStr = "00"
        End If

exit_proc:
        Exit Sub

err_end:
        FileClose(wFileNumber)
        fSampleName = "Sample1         "
        fFlowCntStr = "000100"
        fFlowCnt = 100
        fSokuteiTimeStr = "0600"
        fSokuteiTime = 600
        fMaxDetVolStr = "32"
        fMinDetVolStr = "00"

        Call s_LogKado("s_ParameterRead Error [" & Err.Number & "] [" & Err.Description & "]", 0)
        Resume exit_proc

    End Sub

    ''' <summary>
    ''' dCnt is ByRef and returns the number of data rows stored, which is still zero if the header
    ''' could not be parsed.
    ''' </summary>
    Public Sub s_DataRead(fName As String, ByRef dCnt As Integer)
        Dim fFNumber As Short
        Dim wHLine As String
        Dim wDataSt() As String
        Dim i As Integer
        Dim wFileLRead As Integer = 0

        On Error GoTo err_end

        wHLine = ""
        dCnt = 0
        stdStepFlg = False
        stdRepeatFlg = False

        fFNumber = FreeFile()
        FileOpen(fFNumber, fName, OpenMode.Input)
        ' A first pass counts every line so the repeat layouts can size the arrays from the row
        ' count; the file is then reopened to read from the start.
        Do Until EOF(fFNumber)
            LineInput(fFNumber)
            wFileLRead = wFileLRead + 1
        Loop
        FileClose(fFNumber)

        FileOpen(fFNumber, fName, OpenMode.Input)

        ' TrimEnd strips trailing commas, so rows padded with empty cells still match the header
        ' text exactly.
        wHLine = LineInput(fFNumber).TrimEnd(",")
        If wHLine = "サンプル名称" Then
            stdSampleName = LineInput(fFNumber).TrimEnd(",")
            stdColumnName = ""
            wHLine = LineInput(fFNumber).TrimEnd(",")
            stdEluentName = LineInput(fFNumber).TrimEnd(",")
            wHLine = LineInput(fFNumber).TrimEnd(",")
            ' Single-run layout: one row holds the flow, the time and the state.
            If wHLine = "流量(μL／ｍ),測定時間(Sec),終了状態" Then
                wHLine = LineInput(fFNumber).TrimEnd(",")
                wDataSt = Split(wHLine, ",")
                stdFlowCntStr = wDataSt(0)
                stdFlowCnt = Val(stdFlowCntStr)
                stdSokuteiTimeStr = wDataSt(1)
                stdSokuteiTime = Val(stdSokuteiTimeStr)
                stdSokuteiState = wDataSt(2)

                wHLine = LineInput(fFNumber).TrimEnd(",")

            ElseIf wHLine = "ステップ,開始流量(μL/min),終了流量(μL/min),動作開始時間(Sec),動作終了時間(Sec)" Then
                For i = 0 To 2
                    wHLine = LineInput(fFNumber).TrimEnd(",")
                    wDataSt = Split(wHLine, ",")
                    stdFlowCntStr = wDataSt(1)
                    stdStepFlowCnt(i, 0) = Val(stdFlowCntStr)
                    stdFlowCntStr = wDataSt(2)
                    stdStepFlowCnt(i, 1) = Val(stdFlowCntStr)
                    stdSokuteiTimeStr = wDataSt(3)
                    stdStepSokuteiTime(i, 2) = Val(stdSokuteiTimeStr)
                    stdSokuteiTimeStr = wDataSt(4)
                    stdStepSokuteiTime(i, 3) = Val(stdSokuteiTimeStr)
                Next
                wHLine = LineInput(fFNumber).TrimEnd(",")
                stdSokuteiState = wHLine

                wHLine = LineInput(fFNumber).TrimEnd(",")
                stdStepFlg = True

            ElseIf wHLine = "ステップ,流量(μL/min),測定時間(Sec)" Then
                For i = 0 To 5
                    wHLine = LineInput(fFNumber).TrimEnd(",")
                    wDataSt = Split(wHLine, ",")
                    stdFlowCntStr = wDataSt(1)
                    stdStepFlowCnt(i, 0) = Val(stdFlowCntStr)
                    stdSokuteiTimeStr = wDataSt(2)
                    stdStepSokuteiTime(i, 0) = Val(stdSokuteiTimeStr)
                Next
                wHLine = LineInput(fFNumber).TrimEnd(",")

                wHLine = LineInput(fFNumber).TrimEnd(",")
                wDataSt = Split(wHLine, ",")
                stdRepeatNum = wDataSt(0)
                stdSokuteiState = wDataSt(1)

                wHLine = LineInput(fFNumber).TrimEnd(",")
                stdRepeatFlg = True
            End If
        Else
            ' A first line longer than six characters is read as a "label,value" row; otherwise
            ' the short layout with everything on line two is assumed.
            If wHLine.Length > 6 Then      ' ＯＬＤタイプ
                wDataSt = Split(wHLine, ",")
                stdSampleName = wDataSt(1)
                wHLine = LineInput(fFNumber).TrimEnd(",")
                wDataSt = Split(wHLine, ",")
                stdColumnName = wDataSt(1)
                wHLine = LineInput(fFNumber).TrimEnd(",")

                stdEluentName = LineInput(fFNumber).TrimEnd(",")

                wHLine = LineInput(fFNumber).TrimEnd(",")
                For i = 0 To 5
                    wHLine = LineInput(fFNumber).TrimEnd(",")
                    wDataSt = Split(wHLine, ",")
                    stdFlowCntStr = wDataSt(1)
                    stdStepFlowCnt(i, 0) = Val(stdFlowCntStr)
                    stdSokuteiTimeStr = wDataSt(2)
                    stdStepSokuteiTime(i, 0) = Val(stdSokuteiTimeStr)
                Next
                wHLine = LineInput(fFNumber).TrimEnd(",")

                wHLine = LineInput(fFNumber).TrimEnd(",")
                wDataSt = Split(wHLine, ",")
                stdRepeatNum = wDataSt(0)
                stdSokuteiState = wDataSt(1)
                wHLine = LineInput(fFNumber).TrimEnd(",")
                stdRepeatFlg = True
            Else                ' ＳＩＭタイプ
                stdColumnName = ""
                wHLine = LineInput(fFNumber).TrimEnd(",")
                wDataSt = Split(wHLine, ",")
                stdSampleName = wDataSt(0)
                stdEluentName = ""
                stdFlowCntStr = wDataSt(1)
                stdFlowCnt = Val(stdFlowCntStr)
                stdSokuteiTimeStr = wDataSt(2)
                stdSokuteiTime = Val(stdSokuteiTimeStr)
                stdSokuteiState = wDataSt(3)

                wHLine = LineInput(fFNumber).TrimEnd(",")
            End If
        End If

        ' For step files the last nonzero end time wins, e.g. end times 300, 600, 0 give 600; if
        ' all three are zero the value is 0.
        If stdStepFlg = True Then
            For i = 2 To 0 Step -1
                stdSokuteiTime = stdStepSokuteiTime(i, 3)
                If stdSokuteiTime <> 0 Then
                    Exit For
                End If
            Next
        ElseIf stdRepeatFlg = True Then
            ' Both repeat layouts have 14 lines before the data, so e.g. 3014 lines give 3000
            ' rows, 3000 × 0.2 = 600, and 600 × 5 restores 3000; fractional results are rounded to
            ' an Integer.
            stdSokuteiTime = (wFileLRead - 14) * 0.2
        End If
        stdDataCntMax = stdSokuteiTime * 5.0

        ' ReDim (n) makes n + 1 slots, indexes 0 to n.
        ReDim StdUVDataRead(stdDataCntMax)
        ReDim StdVisDataRead(stdDataCntMax)

        ' Column 0 of each row is skipped. The loop has no exit test: it ends when LineInput fails
        ' at end of file or dCnt passes stdDataCntMax, and either error goes to err_end.
        Do While True
            wHLine = LineInput(fFNumber)
            wDataSt = Split(wHLine, ",")
            StdUVDataRead(dCnt) = Val(wDataSt(1))
            StdVisDataRead(dCnt) = Val(wDataSt(2))
            dCnt = dCnt + 1
        Loop

' This handler is also the normal way out of the data loop, so a complete read still logs an
' entry, with dCnt showing how many rows were stored.
err_end:
        FileClose(fFNumber)
        Call s_LogKado("s_DataRead Error [" & Err.Number & "] [" & Err.Description & "] dCnt[" & dCnt & "]", 0)
        Resume exit_proc

exit_proc:
    End Sub

End Module
