' Starts the monitor: it keeps a single instance running, loads settings and offset-encoded
' install-date values from the registry, builds lookup tables from up to three configured files,
' takes an initial snapshot of running process names, and then runs the frmWatcher message loop.
' GetRunningProcess produces a deduplicated, exception-filtered name list in a 1-based array.
' MakeProgramNameTbl, MaketrapNameTbl and MakeExceptNameTbl each append one file's lines to a
' shared table, so they must run before any snapshot that depends on them. MidB and LenB measure
' and cut strings in Shift_JIS bytes to enforce the CSV field limits.
Imports prmPersonal.PersonalDataArea
Imports System.Threading.Thread

Module Program_Monitor

    Sub main()

        Dim settingsReader As New System.Configuration.AppSettingsReader()


        ' The array always includes this process, so UBound is 0 when it runs alone; any other
        ' instance makes UBound nonzero, which converts to True and ends this one.
        If UBound(System.Diagnostics.Process.GetProcessesByName _
        (System.Diagnostics.Process.GetCurrentProcess.ProcessName)) Then
            End
        End If

        WatchFlag = False


        ProceedFlag = False
        WkFlag = False

        SendErrFlag = False
        ApPath = System.Windows.Forms.Application.StartupPath

        Dim nowtime As Date = Now

        InstallY = nowtime.Year
        InstallM = nowtime.Month
        InstallD = nowtime.Day
        RegFlag = False

        Dim wcount As Integer
        ' An empty first value means a first run, so all four values are written from today's
        ' date. Otherwise the offsets are reversed, for example a stored "167" gives 167 + 1857 =
        ' 2024. On any parse failure, the Catch rewrites all four values from today, and Install
        ' fields decoded before the failure keep their decoded values.
        RegWk = RegAccess7.GetReg(RegKey, RegRunFirstY)
        If RegWk = "" Then
            RegWk = (nowtime.Year - 1857).ToString
            RegAccess7.SetReg(RegKey, RegRunFirstY, RegWk)
            RegWk = (nowtime.Month + 47).ToString
            RegAccess7.SetReg(RegKey, RegRunFirstM, RegWk)
            RegWk = (nowtime.Day + 61).ToString
            RegAccess7.SetReg(RegKey, RegRunFirstD, RegWk)
            RegWk = (nowtime.Month + nowtime.Day + 93).ToString
            RegAccess7.SetReg(RegKey, RegRegFlag, RegWk)
        Else
            Try
                InstallY = Integer.Parse(RegWk) + 1857
                RegWk = RegAccess7.GetReg(RegKey, RegRunFirstM)
                InstallM = Integer.Parse(RegWk) - 47
                RegWk = RegAccess7.GetReg(RegKey, RegRunFirstD)
                InstallD = Integer.Parse(RegWk) - 61
                RegWk = RegAccess7.GetReg(RegKey, RegRegFlag)
                wcount = Integer.Parse(RegWk)
                If wcount = (InstallM + InstallD + 91) Then
                    RegFlag = True
                End If
            Catch ex As Exception
                RegWk = (nowtime.Year - 1857).ToString
                RegAccess7.SetReg(RegKey, RegRunFirstY, RegWk)
                RegWk = (nowtime.Month + 47).ToString
                RegAccess7.SetReg(RegKey, RegRunFirstM, RegWk)
                RegWk = (nowtime.Day + 61).ToString
                RegAccess7.SetReg(RegKey, RegRunFirstD, RegWk)
                RegWk = (nowtime.Month + nowtime.Day + 93).ToString
                RegAccess7.SetReg(RegKey, RegRegFlag, RegWk)
            End Try
        End If

        UserName = Environment.UserName
        MachineName = Environment.MachineName

        ' Only the paths are built here; nothing in this method creates the directories.
        TargetDirectory = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\ProcessRunningMonitor\Personal"
        ProcessInfoFilePath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\ProcessRunningMonitor\Personal\ProcessInfoFile"
        WorkFilePath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\ProcessRunningMonitor\Personal\WorkFile"


        OSVersion = Environment.OSVersion.Version.Major

        ' Per-user subkey path; every read in main uses RegKey instead.
        RegPath = RegKey + "\" + UserName
        WatchFirst = RegAccess7.GetReg(RegKey, RegWatchFirst)

        TrapSw = False
        RegWk = RegAccess7.GetReg(RegKey, RegTrapSw)
        If RegWk = "Y" Then
            TrapSw = True
        End If

        CaseSw = False
        RegWk = RegAccess7.GetReg(RegKey, RegCaseSw)
        If RegWk = "Y" Then
            CaseSw = True
        End If

        ' The default survives a missing or unparsable value, and the check below also rejects
        ' zero and negative values.
        WatchIntvl = 3

        Try
            RegWk = RegAccess7.GetReg(RegKey, RegWatchIntvl)
            If Not RegWk = "" Then
                WatchIntvl = Integer.Parse(RegWk)
            End If
        Catch ex As Exception
        End Try

        If WatchIntvl < 1 Then
            WatchIntvl = 3
        End If

        WatchMethod = True
        Try
            RegWk = RegAccess7.GetReg(RegKey, RegWatchMethod)
            If RegWk = "Y" Then
                WatchMethod = False
            End If
        Catch ex As Exception

        End Try

        ' Counters are reset here because each Make routine appends after the current count.
        ' CSVPath is kept even when the file is missing, leaving the table empty.
        ProcessInfoCnt = 0
        CSVPath = ""
        RegWk = RegAccess7.GetReg(RegKey, RegCSVPath)
        If RegWk <> "" Then
            CSVPath = RegWk
            If System.IO.File.Exists(RegWk) = True Then
                MakeProgramNameTbl()
            End If
        End If

        TrapInfoCnt = 0
        TrapCSV = ""
        RegWk = RegAccess7.GetReg(RegKey, RegTrapCSV)
        If RegWk <> "" Then
            TrapCSV = RegWk
            If System.IO.File.Exists(RegWk) = True Then
                MaketrapNameTbl()
            End If
        End If

        ExceptCnt = 0
        ExceptTxt = ""
        RegWk = RegAccess7.GetReg(RegKey, RegExceptTxt)
        If RegWk <> "" Then
            ExceptTxt = RegWk
            If System.IO.File.Exists(RegWk) = True Then
                MakeExceptNameTbl()
            End If
        End If

        RunTblCountDef1 = 0
        RunTblCountDef2 = 0
        RunTblCountAp = 0

        ' Settings and the exception list must already be loaded, because they filter this
        ' snapshot. RunTblAp uses the same 1-based layout; with a count of 0 it gets a single
        ' unused slot.
        If Not WatchFirst = "1" Then
                GetRunningProcess(RunTbl1, RunTblCount1)
                RunTblCountAp = RunTblCount1
                ReDim RunTblAp(RunTblCountAp)
                For i As Integer = 1 To RunTblCountAp
                    RunTblAp(i) = RunTbl1(i)
                Next
            
        Else
            RunTblCount1 = 0
        End If

        ' Trap counters and WatchFlag are set before the form starts. Application.Run blocks until
        ' the form closes, and then End terminates the process.
        TrapDispFlag = False
        TrapTblSumCnt = 0
        TrapTblDispCnt = 0
        WatchFlag = True
        Dim NewForm As frmWatcher = New frmWatcher
        Application.Run(NewForm)
        End

    End Sub

    ''' <summary>
    ''' Builds the name list in two passes. The first pass copies names into RunTblWk2 from index 1.
    ''' The second pass drops duplicates and excepted names. RunTblCount restarts at 0 without
    ''' clearing RunTbl, so stale entries past the count are ignored, because the duplicate scan
    ''' reads only slots 1 to RunTblCount. For example, names a, b, a yield a, b with a count of 2.
    ''' </summary>
    Public Sub GetRunningProcess(ByRef RunTbl() As String, ByRef RunTblCount As Integer)
        Dim DupFlag As Boolean
        Dim wk1 As Integer
        Dim wk2 As Integer
        Dim Processes() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcesses
        Dim Process As System.Diagnostics.Process
        Dim RunTblWk As Integer

        Dim RunTblWk2() As String

        For Each Process In Processes
            RunTblWk = RunTblWk + 1
            ReDim Preserve RunTblWk2(RunTblWk)
            Try
                RunTblWk2(RunTblWk) = Process.ProcessName
            Catch ex As InvalidOperationException
                ' Mono reads the name only now, and a process that has ended since GetProcesses
                ' has none; it is left out.
                RunTblWk = RunTblWk - 1
            End Try
        Next Process
        ' Held across the whole filter pass so that Excepttbl and ExceptCnt are read consistently.
        ExceptMtx.WaitOne()
        RunTblCount = 0
        If RunTblWk > 0 Then
            For wk1 = 1 To RunTblWk
                DupFlag = False
                If RunTblCount > 0 Then
                    For wk2 = 1 To RunTblCount
                        If RunTblWk2(wk1) = RunTbl(wk2) Then
                            DupFlag = True
                            Exit For
                        End If
                    Next
                End If
                If DupFlag = False Then
                    If ExceptCnt > 0 Then
                        For wk2 = 1 To ExceptCnt
                            ' With CaseSw False, "Notepad" matches an exception written as
                            ' "NOTEPAD", and a mismatch moves on to the next entry without
                            ' reaching the exact test. With CaseSw True, only the exact comparison
                            ' applies.
                            If CaseSw = False Then
                                If Not UCase(RunTblWk2(wk1)) = UCase(Excepttbl(wk2)) Then Continue For
                                DupFlag = True
                                Exit For
                            End If
                            If RunTblWk2(wk1) = Excepttbl(wk2) Then
                                DupFlag = True
                                Exit For
                            End If
                        Next
                    End If
                End If
                If DupFlag = False Then
                    RunTblCount = RunTblCount + 1
                    ReDim Preserve RunTbl(RunTblCount)
                    RunTbl(RunTblCount) = RunTblWk2(wk1)
                End If
            Next
        End If
        ExceptMtx.ReleaseMutex()
    End Sub
    Public Sub MakeProgramNameTbl()
        Dim fno As Integer
        Dim buf As String
        Dim wbufcsv() As String

        ' FileOpen is outside the Try and fails on a missing file, so callers check File.Exists
        ' first. A read error stops the loop but keeps the rows already loaded, and FileClose
        ' still runs.
        fno = FreeFile()
        FileOpen(fno, CSVPath, OpenMode.Input, OpenAccess.Default)

        Try
            Do Until EOF(fno)
                buf = LineInput(fno)
                If Not buf = "" Then
                    wbufcsv = Split(buf, ",")
                    ' Lines with fewer than two fields, or with an empty first or second field,
                    ' are skipped, and extra fields are ignored; for example, "notepad,Editor,x"
                    ' stores notepad and Editor.
                    If wbufcsv.Length >= 2 Then
                        If Not wbufcsv(0) = "" Then
                            If Not wbufcsv(1) = "" Then
                                ' Cut through MidB so that the limit counts Shift_JIS bytes and a
                                ' trailing partial double-byte character is dropped.
                                If LenB(wbufcsv(0)) > 50 Then
                                    wbufcsv(0) = MidB(wbufcsv(0), 1, 50)
                                End If
                                If LenB(wbufcsv(1)) > 255 Then
                                    wbufcsv(1) = MidB(wbufcsv(1), 1, 255)
                                End If
                                ProcessInfoCnt = ProcessInfoCnt + 1
                                ReDim Preserve ProcessInfoTbl(ProcessInfoCnt)
                                With ProcessInfoTbl(ProcessInfoCnt)
                                    .ProcessName = wbufcsv(0)
                                    .ProcessRealName = wbufcsv(1)
                                End With
                            End If
                        End If
                    End If
                End If
            Loop
        Catch ex As Exception
        End Try

        FileClose(fno)
        Return

    End Sub
    ''' <summary>
    ''' Appends after the current TrapInfoCnt, so main resets the count before calling.
    ''' </summary>
    Public Sub MaketrapNameTbl()
        Dim fno As Integer
        Dim buf As String

        fno = FreeFile()
        FileOpen(fno, TrapCSV, OpenMode.Input, OpenAccess.Default)

        Try
            Do Until EOF(fno)
                buf = LineInput(fno)
                If Not buf = "" Then
                    TrapInfoCnt = TrapInfoCnt + 1
                    ReDim Preserve TrapInfoTbl(TrapInfoCnt)
                    TrapInfoTbl(TrapInfoCnt) = buf
                End If
            Loop
        Catch ex As Exception
        End Try

        FileClose(fno)
        Return

    End Sub
    ''' <summary>
    ''' Entries are compared with Process.ProcessName, so they match only when written as that
    ''' property reports names, without the file extension.
    ''' </summary>
    Public Sub MakeExceptNameTbl()
        Dim fno As Integer
        Dim buf As String

        fno = FreeFile()
        FileOpen(fno, ExceptTxt, OpenMode.Input, OpenAccess.Default)

        Try
            Do Until EOF(fno)
                buf = LineInput(fno)
                If Not buf = "" Then
                    ExceptCnt = ExceptCnt + 1
                    ReDim Preserve Excepttbl(ExceptCnt)
                    Excepttbl(ExceptCnt) = buf
                End If
            Loop
        Catch ex As Exception
        End Try

        FileClose(fno)
        Return

    End Sub

    ''' <summary>
    ''' Byte-based substring with a 1-based Start, which must lie within the string's Shift_JIS byte
    ''' length. A Length of 0, or one running past the end, takes the rest. The chosen bytes are
    ''' copied and decoded. The last character is removed when it is NUL, or when re-encoding the
    ''' result gives Length + Start bytes, either of which marks a cut through a multibyte
    ''' character.
    ''' </summary>
    Public Function MidB(ByVal str As String, _
                          ByVal Start As Integer, _
                          Optional ByVal Length As Integer = 0) As String

        If str = "" Then Return ""

        Dim byteStr() As Byte
        Dim strLenB As Integer
        strLenB = _
          System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(str)
        ' ByVal Length  が 0 の場合、LenB(str)-Start+1を代入する。
        If Length = 0 OrElse Length > (strLenB - Start + 1) Then
            Length = (strLenB - Start + 1)
        End If
        Dim sjisEnc As System.Text.Encoding = _
          System.Text.Encoding.GetEncoding("Shift-JIS")
        '余計なbytesでStringを作成しないよう、byteの配列にする
        ReDim byteStr(Length - 1)
        Array.Copy(sjisEnc.GetBytes(str), Start - 1, byteStr, 0, Length)
        Dim name As String
        name = sjisEnc.GetString(byteStr)

        Dim strLenB2 As Integer
        strLenB2 = _
          System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(name) - Start + 1

        '末尾にマルチバイトの一部が来ているか調べる
        If Asc(Right(name, 1)) = 0 Then
            MidB = name.Substring(0, name.Length - 1)
        ElseIf Length = strLenB2 - 1 Then
            'サロゲート文字は２バイトを１文字と数え、文字の途中で切っている場合は
            'マルチバイトの一部が来ていると判断します。
            MidB = name.Substring(0, name.Length - 1)
        Else
            MidB = name
        End If
    End Function

    'バイト数の調べ方
    Public Function LenB(ByVal strValue As String) As Integer
        ' A Shift_JIS double-byte character such as a kana counts as 2, which is the unit that the
        ' 50 and 255 limits in MakeProgramNameTbl use.
        LenB = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(strValue)
    End Function

End Module
