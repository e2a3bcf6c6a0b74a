' Appends timestamped lines to three daily text files in the Log folder beside the executable:
' received data, sent data and general messages. Each writer holds its own named mutex around the
' open, append and close steps, so writers using the same name do not interleave. On error the
' file is closed and the mutex is still released through the Handler label. s_LogDirChk must
' create the folder before the first write.
Imports System.IO
Imports System.Threading

Module ModuleLog

    '--- ログフラグ ---
    Public fDebugLogFlg As Boolean = True   'ログフラグ
    Public fDebugLogLevel As Integer = 0    'ログレベル

    ''' <summary>
    ''' Named mutexes are system-wide, so any process that opens the same name shares the lock.
    ''' </summary>
    Private mtx1 As New Threading.Mutex(False, "TusinR")
    Private mtx2 As New Threading.Mutex(False, "TusinS")
    Private mtx3 As New Threading.Mutex(False, "Kado")

    Public Sub s_LogDataR(ByRef sLog As String)

        On Error GoTo ErrorHandler

        ' Returns before taking the mutex, so the release at Handler only runs after a wait.
        If fLogFlg = False Then Exit Sub

        mtx1.WaitOne()

        'ログファイル名の設定
        Dim b_FileNameFront = My.Application.Info.DirectoryPath
        Dim b_FileName As String = (b_FileNameFront + "\Log\" + "TusinR_" + Format(Now, "yyyyMMdd") + ".txt")
        Dim i As Short                                                      'ログファイルオープン用デスクプリタ

        Dim writeLog As String = Format(Now, "yyyy/MM/dd HH:mm:ss") + " R " + sLog

        i = FreeFile()

        FileOpen(i, b_FileName, OpenMode.Append)
        PrintLine(i, writeLog)
        FileClose(i)

Handler:

        mtx1.ReleaseMutex()
        Exit Sub

ErrorHandler:
        ' The failure is reported to the general log, which itself writes nothing if its own write
        ' fails.
        FileClose(i)


        Call s_LogKado("s_LogDataR Error [" & Err.Number & "] [" & Err.Description & "]")
        Resume Handler

    End Sub

    Public Sub s_LogDataS(ByRef sLog As String)

        On Error GoTo ErrorHandler

        If fLogFlg = False Then Exit Sub

        mtx2.WaitOne()

        'ログファイル名の設定
        Dim b_FileNameFront = My.Application.Info.DirectoryPath
        Dim b_FileName As String = (b_FileNameFront + "\Log\" + "TusinS_" + Format(Now, "yyyyMMdd") + ".txt")
        Dim i As Short                                                      'ログファイルオープン用デスクプリタ

        Dim writeLog As String = Format(Now, "yyyy/MM/dd HH:mm:ss") + " S " + sLog

        i = FreeFile()

        FileOpen(i, b_FileName, OpenMode.Append)
        PrintLine(i, writeLog)
        FileClose(i)

Handler:

        mtx2.ReleaseMutex()
        Exit Sub

ErrorHandler:
        FileClose(i)


        Call s_LogKado("s_LogDataS Error [" & Err.Number & "] [" & Err.Description & "]")
        Resume Handler

    End Sub

    '=====================================================================================
    '機能：汎用ログファイル追記
    '引数：sLog     ログメッセージ
    '   ：flg       ログフラグ +デバックメニュー
    '=====================================================================================
    Public Sub s_LogKado(ByRef sLog As String, Optional ByRef flg As Short = 0)

        On Error GoTo ErrorHandler

        If fDebugLogFlg = False Then Exit Sub
        ' A message is written only when its level flg is at or below fDebugLogLevel; with the
        ' default of 0, the level-3 screen-size messages are dropped.
        If fDebugLogLevel < flg Then Exit Sub

        mtx3.WaitOne()

        'ログファイル名の設定
        Dim b_FileNameFront = My.Application.Info.DirectoryPath
        Dim b_FileName As String = (b_FileNameFront + "\Log\" + "Kado_" + Format(Now, "yyyyMMdd") + ".txt")
        ' Each line reads: timestamp, level, then the message.
        Dim writeLog As String = Format(Now, "yyyy/MM/dd HH:mm:ss") & " " & flg & " " & sLog
        Dim i As Short                                                      'ログファイルオープン用デスクプリタ

        i = FreeFile()

        FileOpen(i, b_FileName, OpenMode.Append)
        PrintLine(i, writeLog)
        FileClose(i)

Handler:
        mtx3.ReleaseMutex()
        Exit Sub

ErrorHandler:
        FileClose(i)
        Resume Handler

    End Sub

    '========================================================================
    'ログフォルダーチェック
    '========================================================================
    Public Sub s_LogDirChk()
        Dim stTempDir As String

        ' The folder is created only when at least one log is enabled; Dir returns an empty string
        ' when the folder is missing.
        If fLogFlg = False And fDebugLogFlg = False Then Exit Sub
        stTempDir = My.Application.Info.DirectoryPath + "\Log"
        If Dir(stTempDir, FileAttribute.Directory) = "" Then
            MkDir(stTempDir)
        End If
    End Sub

End Module
