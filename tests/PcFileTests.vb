Imports HPLC_PC

''' <summary>003 HPLCPC: the file and parameter rules the jobs rest on.</summary>
Public Class PcFileTests

    ''' <summary>
    ''' Field widths in the settings file are counted in Shift_JIS bytes, where a full-width
    ''' character takes two bytes.
    ''' </summary>
    Private Shared ReadOnly SJIS As Encoding = Encoding.GetEncoding("Shift_JIS")

    <Fact>
    Public Sub SettingsKeepTheirShiftJisFieldLayout()
        ResetFiles()
        ' Cleared first, so the 1 asserted after the read can only come from the file.
        ModuleFile.fComPort = 0
        ModuleFile.s_SetteiRead()
        Assert.Equal("Sample1", RTrim(ModuleFile.fSampleName))
        Assert.Equal(120, ModuleFile.fMaxSokuteiTime)
        Assert.Equal(500, ModuleFile.fFlowCnt(1))
        Assert.Equal(1, ModuleFile.fComPort)
        ' The name as FormSampleName stores it: 44 Shift_JIS bytes; a comma is part of it.
        ModuleFile.fSampleName = ModuleFile.SubstringByte(Mid("試料,Ａ" & Space(44), 1, 44), 0, 44)
        ModuleFile.fSeriesVisible("VisIR") = False
        ModuleFile.s_SetteiWrite()

        ' TrimEnd drops the line end; the record itself must be exactly 420 bytes.
        Dim bytes() As Byte = SJIS.GetBytes(File.ReadAllText(Path.Combine(BinDir, "HPLC_Settei.txt")).TrimEnd())
        Assert.Equal(420, bytes.Length)
        Assert.Equal("試料,Ａ", SJIS.GetString(bytes, 0, 44).TrimEnd())
        ' The record ends with the three series flags as digits. With VisIR hidden, they read 101.
        Assert.Equal("101", SJIS.GetString(bytes, 417, 3))
        ModuleFile.s_SetteiRead()
        Assert.Equal("試料,Ａ", RTrim(ModuleFile.fSampleName))
        Assert.False(ModuleFile.fSeriesVisible("VisIR"))
        Assert.True(ModuleFile.fSeriesVisible("EC"))
        Assert.Equal("ODS-Column", RTrim(ModuleFile.fColumnName))
        ' The simulator's own reader gets the same name from this file, so both programs share the
        ' layout.
        HPLC_SIM.ModuleFile.s_SetteiRead()
        Assert.Equal("試料,Ａ", RTrim(HPLC_SIM.ModuleFile.fSampleName))

        ' No file: the defaults, once written, read back in the same layout.
        File.Delete(Path.Combine(BinDir, "HPLC_Settei.txt"))
        ModuleFile.s_SetteiRead()
        ModuleFile.s_SetteiWrite()
        Assert.Equal(420, SJIS.GetByteCount(File.ReadAllText(Path.Combine(BinDir, "HPLC_Settei.txt")).TrimEnd()))
        ModuleFile.s_SetteiRead()
        ' Defaults written when no file exists: averaging 5 and COM port 1.
        Assert.Equal(5, ModuleFile.fAveCnt)
        Assert.Equal(1, ModuleFile.fComPort)
    End Sub

    ''' <summary>Flows in μL/min of points 0 and 1 (P1, P2), the time of point 1, the mode.</summary>
    Private Shared Function Check(ByVal mode As Integer, ByVal p1 As Integer, ByVal p2 As Integer, ByVal seconds As Integer,
                                  Optional ByVal repeat As String = "01", Optional ByVal det As String = "32") As Integer
        ' Each check starts from reset files, so no earlier case leaks into the next.
        ResetFiles()
        ModuleSerial.pmode = mode
        ' Flow table of 14 six-digit fields (12 + 72 = 84 characters): points 0 and 1 get the flow
        ' and the rest are zero.
        ModuleFile.fFlowCntStr = Format(p1, "000000") & Format(p1, "000000") & New String("0"c, 72)
        ModuleFile.fFlowCntStrP2 = Format(p2, "000000") & Format(p2, "000000") & New String("0"c, 72)
        ' Time table of 14 four-digit fields: point 0 at 0 s and point 1 at the given seconds.
        ModuleFile.fSokuteiTimeStr = "0000" & Format(seconds, "0000") & New String("0"c, 48)
        ModuleFile.fRepeatNumStr = repeat
        ModuleFile.fMaxDetVolStr = det
        ' The strings are parsed into the arrays and the pump flag is set before CheckParameter,
        ' which reads those values.
        ModuleFile.SetFlowCnt(ModuleFile.fFlowCntStr)
        ModuleFile.SetFlowCntP2(ModuleFile.fFlowCntStrP2)
        ModuleFile.SetSokuteiTime(ModuleFile.fSokuteiTimeStr)
        ModuleFile.Set2PmodePumpFlg()
        Return ModuleFile.CheckParameter()
    End Function

    <Fact>
    Public Sub CheckParameterCodesAndTheirErrorNumbers()
        ' 500 μL/min for 120 s is 1000 μL and passes.
        Assert.Equal(0, Check(7, 500, 0, 120))
        Assert.Equal(1, Check(7, 2500, 0, 120))          ' flow over 2000
        Assert.Equal(9, Check(9, 500, 2500, 120))        ' the same in a two-pump mode
        Assert.Equal(3, Check(7, 500, 0, 0))             ' no time
        ' 2000 μL/min × 400 s / 60 = 13333 μL, above the limit, so code 2.
        Assert.Equal(2, Check(7, 2000, 0, 400))          ' 13333 μL
        ' 1 μL/min for 60 s gives 1 μL, too little, so code 10.
        Assert.Equal(10, Check(7, 1, 0, 60))             ' 1 μL
        Assert.Equal(12, Check(9, 0, 0, 60))             ' no pump at the start
        ' 5000 s × 3 repeats = 15000 s, over the time limit, so code 5.
        Assert.Equal(5, Check(7, 60, 0, 5000, "03"))     ' 15000 s with the repeats
        Assert.Equal(13, Check(7, 500, 0, 120, det:="34"))
        ' Each check code maps to the error number shown on screen, such as 3 to 403.
        Assert.Equal({"402", "401", "403", "405", "411", "412", "414", "415"},
                     {1, 2, 3, 5, 9, 10, 12, 13}.Select(Function(c) FormMainHPLC.ParameterErrCode(c)))
    End Sub

    <Fact>
    Public Sub ErrorLogIsARingOfFixedRecords()
        ResetFiles()
        ' Creates the log file before any entry is written.
        ModuleFile.s_LogErrInit()
        ' A ring of three slots: the fourth entry overwrites the first and drops the oldest.
        ThreeSlotErrorRing()
        ' s_LogErrR returns the message for a code and also records it.
        Assert.Equal("送信タイムアウト", ModuleFile.s_LogErrR("101"))
        ModuleFile.s_LogErrR("102")
        ModuleFile.s_LogErrR("402")
        Assert.Equal("検出器上/下限値設定を確認してください", ModuleFile.s_LogErrR("415"))

        Dim bytes() As Byte = File.ReadAllBytes(Path.Combine(BinDir, "Data", "Err_Data.txt"))
        ' Header plus three 64-byte slots; further entries overwrite slots and never grow the
        ' file.
        Assert.Equal(4 * 64, bytes.Length)
        Assert.Equal("00001000030000300002", Encoding.ASCII.GetString(bytes, 0, 20))
        ' The newest entry, 415, has wrapped round into the first slot (offset 64), with its code
        ' at byte 20.
        Assert.Equal("415", Encoding.UTF8.GetString(bytes, 64 + 20, 3))

        ' 108 and 888 only return their message.
        ModuleSokutei.SokuteiCnt = 0
        ' With two repeats and no cycle done, 888 first gives the suction message and then the
        ' finishing one, so the call itself moves the cycle on.
        ModuleFile.fRepeatNumStr = "02"
        Assert.Equal("パラメータ計算中", ModuleFile.s_LogErrR("108"))
        Assert.Equal("吸引中です", ModuleFile.s_LogErrR("888"))
        Assert.Equal("終了処理中です", ModuleFile.s_LogErrR("888"))
        ' The length is unchanged: 108 and 888 are not written to the log.
        Assert.Equal(4 * 64, New FileInfo(Path.Combine(BinDir, "Data", "Err_Data.txt")).Length)
    End Sub

    <Fact>
    Public Sub DataFileWrittenIsReadBack()
        ResetFiles()
        ModuleSerial.pmode = 7
        ' State 8 is what makes row 14 read 測定停止.
        ModuleSokutei.SokuteiState = 8
        ModuleSokutei.DataCnt = 3
        ModuleSokutei.ECData = {1.5, 2, 2.5}
        ModuleSokutei.UVData = {0.001, 0.012, 0.0035}
        ModuleSokutei.VisData = {0.002, 0.004, 0.0085}
        Dim name As String = Path.Combine(BinDir, "Data", "t.csv")
        ModuleFile.s_DataWrite(name)
        Dim lines() As String = File.ReadAllLines(name)
        Assert.Equal("0,測定停止,UV/可視/EC", lines(14))
        ' Row 17 holds the second sample, numbered 2, with its UV and visible values.
        Assert.Equal("2,0.012,0.004", lines(17))

        ' The arrays are sized before reading, since s_DataRead fills them: 11 slots for 3
        ' samples, and 1001 below for 600.
        ModuleSokutei.StdUVDataRead = New Double(10) {}
        ModuleSokutei.StdVisDataRead = New Double(10) {}
        ModuleSokutei.StdECDataRead = New Double(10) {}
        Dim cnt As Integer
        ModuleFile.s_DataRead(name, cnt)
        Assert.Equal(3, cnt)
        Assert.Equal(2.5, ModuleSokutei.StdECDataRead(2))
        Assert.Equal(0.0035, ModuleSokutei.StdUVDataRead(2))
        Assert.Equal(0.0085, ModuleSokutei.StdVisDataRead(2))

        ' The shipped recording has the same layout.
        ModuleSokutei.StdUVDataRead = New Double(1000) {}
        ModuleSokutei.StdVisDataRead = New Double(1000) {}
        ModuleSokutei.StdECDataRead = New Double(1000) {}
        ModuleFile.s_DataRead(Path.Combine(BinDir, "Data", "Sample1.csv"), cnt)
        Assert.Equal(600, cnt)
    End Sub

End Class
