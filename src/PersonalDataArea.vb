' Holds the process-wide shared state for the monitor: registry key and value names, settings read
' at startup, and the tables built from running processes and configuration files. The tables
' filled in Program_Monitor are used from index 1 up to a separate count field, with element 0
' left unused, because they are grown one slot at a time with ReDim Preserve to the new count. The
' mutexes serialise access to shared tables across threads; ExceptMtx is held while the exception
' list is consulted during process enumeration.
Option Strict Off
Module PersonalDataArea

    Public Const Title As String = "Process Runnning Monitor Personal"

    ''' <summary>
    ''' Each mutex is created without an owner, so the first WaitOne on it acquires it immediately.
    ''' </summary>
    Public TblMtx As Threading.Mutex = New Threading.Mutex
    Public TrapMtx As Threading.Mutex = New Threading.Mutex
    Public ExceptMtx As Threading.Mutex = New Threading.Mutex

    Public Const RegKey As String = "Software\ProcessRunningMonitor\Personal"
    ''' <summary>
    ''' Scratch buffer for registry reads in main; each read overwrites it.
    ''' </summary>
    Public RegWk As String
    Public RegPath As String
    Public Const RegWatchFirst As String = "WatchFirst"
    Public Const RegWatchIntvl As String = "WatchIntvl"
    Public Const RegSendIntvl As String = "SendIntvl"
    Public Const RegWatchMethod As String = "WatchMethod"
    Public Const RegCSVPath As String = "CSVPath"

    Public Const EndRequest As String = "EndRequest"

    ''' <summary>
    ''' These four registry values hold offset-encoded first-run year, month and day plus a check
    ''' value, stored under names that differ from the constant names.
    ''' </summary>
    Public Const RegRunFirstY As String = "WatchPMAX"
    Public Const RegRunFirstM As String = "WatchPMIN"
    Public Const RegRunFirstD As String = "WatchPCUR"
    Public Const RegRegFlag As String = "WatchCount"

    ''' <summary>
    ''' Default to today's date in main and are replaced by the decoded registry values when those
    ''' parse.
    ''' </summary>
    Public InstallY As Integer
    Public InstallM As Integer
    Public InstallD As Integer
    Public RegFlag As Boolean
    Public CSVPath As String
    Public EndFlag As Boolean

    Public ProceedFlag As Boolean
    Public WkFlag As Boolean
    Public SendErrFlag As Boolean

    Public UserName As String
    Public MachineName As String
    Public TargetFileName As String
    Public TargetFilePath As String
    Public TargetDirectory As String

    Public WorkFilePath As String
    Public ProcessInfoFilePath As String

    Public BaseDate As Integer
    Public BaseTime As Integer
    Public BaseSeqNo As Integer
    Public BaseNow As Date

    Public CurrentDate As Integer
    Public CurrentTime As Integer
    Public CurrentSeqNo As Integer

    Public ApPath As String
    Public Urgency As String
    Public UrgencyV As String
    Public StabIntvl As Integer
    Public StabLoopCnt As Integer
    Public Configwk As String
    Public EndIntvl As Integer
    Public KickLoop As Integer

    Public DSSLoopCnt As Integer
    Public DSSEndFlag As Boolean
    Public DriveSensorPath As String
    Public DRExistFlag As Boolean
    Public Sub1Path As String

    Public Structure LogFmt_STR
        Public JobId As String
        Public wDate As DateTime
        Public UserName As String             'Mod(LogFile user name)2016/05/06
        Public MachineName As String         'Mod(LogFile machine name)2016/05/06
        Public ProcessName As String
    End Structure
    Public LogFmt As LogFmt_STR
    Public LogFmtTbl() As LogFmt_STR
    Public LogWk() As String
    Public LogDSFmt As LogFmt_STR

    Public ExeString As String
    Public WkNow As Date
    Public WatchFlag As Boolean
    Public OSVersion As Integer
    Public Const Above6 As Integer = 6

    ''' <summary>
    ''' Filled by GetRunningProcess with unique, exception-filtered process names; the count field
    ''' gives the number of used slots from index 1.
    ''' </summary>
    Public RunTbl1() As String
    Public RunTblCount1 As Integer
    Public RunTbl2() As String
    Public RunTblCount2 As Integer
    Public RunTblDef1() As String
    Public RunTblDef1Time() As Date
    Public RunTblCountDef1 As Integer
    Public RunTblDef2() As String
    Public RunTblDef2Time() As Date
    Public RunTblCountDef2 As Integer
    Public RunTblDef22() As String
    Public RunTblDef22Time() As Date
    Public RunTblCountDef22 As Integer


    ''' <summary>
    ''' Copy of the startup snapshot, taken only when WatchFirst is not "1".
    ''' </summary>
    Public RunTblAp() As String
    Public RunTblCountAp As Integer
    Public RunTblApTime() As Date
    Public RunTblNow() As String
    Public RunTblCountNow As Integer
    Public RunTblNowTime() As Date

    Public WatchFirst As String
    ''' <summary>
    ''' Defaults to 3 and is forced back to 3 when the registry gives a value below 1.
    ''' </summary>
    Public WatchIntvl As Integer
    Public SendIntvl As Integer
    ''' <summary>
    ''' Inverted sense: True unless the registry value is exactly "Y".
    ''' </summary>
    Public WatchMethod As Boolean
    Public SendResult As Boolean

    Public Sub1EndFlag As Boolean
    Public Sub1LoopCnt As Integer

    Public Structure ProcessInfo_STR
        Public ProcessName As String
        Public ProcessRealName As String
    End Structure
    ''' <summary>
    ''' Rows from the CSV file, with the name cut to 50 and the real name to 255 Shift_JIS bytes.
    ''' </summary>
    Public ProcessInfoTbl() As ProcessInfo_STR
    Public ProcessInfoCnt As Integer
    Public ProcessInfowk As ProcessInfo_STR

    Public DispKind As Integer
    Public DispNow As Boolean

    Public TrapDispFlag As Boolean
    Public Structure TrapTbl_Str
        Public Wtime As Date
        Public PrName As String
    End Structure
    Public TrapTblSum() As TrapTbl_Str
    Public TrapTblSumCnt As Integer
    Public TrapTblDisp() As TrapTbl_Str
    Public TrapTblDispCnt As Integer

    Public TrapSw As Boolean
    Public Const RegTrapSw As String = "TrapSW"
    Public TrapCSV As String
    Public Const RegTrapCSV As String = "TrapCSV"
    Public TrapInfoCnt As Integer
    ''' <summary>
    ''' Each non-empty line of the TrapCSV file, stored whole without parsing.
    ''' </summary>
    Public TrapInfoTbl() As String
    Public RunTblDef3() As String
    Public RunTblDef3Time() As Date
    Public RunTblCountDef3 As Integer

    ''' <summary>
    ''' True only when the registry value is "Y"; when False, exception names are matched ignoring
    ''' case.
    ''' </summary>
    Public CaseSw As Boolean
    Public Const RegCaseSw As String = "CaseSW"

    ''' <summary>
    ''' Lines of the exception text file; processes with these names are left out of every snapshot.
    ''' </summary>
    Public Excepttbl() As String
    Public ExceptCnt As Integer
    Public Const RegExceptTxt As String = "ExceptionText"
    Public ExceptTxt As String

End Module
