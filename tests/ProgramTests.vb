Imports System.IO
Imports prmPersonal
Imports Xunit

' The program keeps its state in shared modules, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module TestFiles
    Function TempFile(ByVal ParamArray lines() As String) As String
        Dim path As String = IO.Path.GetTempFileName()
        ' Lines are joined with CRLF, with no trailing newline, and written in the system default
        ' encoding.
        File.WriteAllBytes(path, Text.Encoding.Default.GetBytes(String.Join(vbCrLf, lines)))
        Return path
    End Function
End Module

Public Class ProgramMonitorTests

    <Fact>
    Public Sub StartWritesFirstRunValuesAndASecondStartEnds()
        ' A fresh HOME gives the program an empty current-user registry under that directory,
        ' shown by the path at the values file.
        Dim home As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(home)
        ' Mono names another Mono process after its runtime, so the runtime runs under the program's name.
        Dim runtime As String = Path.Combine(home, "prmPersonal")
        File.Copy("/usr/bin/mono-sgen", runtime)
        Dim info As New ProcessStartInfo(runtime, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "prmPersonal.exe"))
        info.UseShellExecute = False
        info.EnvironmentVariables("HOME") = home
        Dim values As String = Path.Combine(home, ".mono/registry/CurrentUser/software/processrunningmonitor/personal/values.xml")

        Dim first As Process = Process.Start(info)
        Try
            ' Waits at most 60 times 500 ms, 30 seconds, for the first instance to write its
            ' values.
            For wait As Integer = 1 To 60
                If File.Exists(values) Then Exit For
                Threading.Thread.Sleep(500)
            Next
            Dim text As String = File.ReadAllText(values)
            ' The first start writes the four first-run names as quoted names in values.xml.
            For Each name As String In {RegRunFirstY, RegRunFirstM, RegRunFirstD, RegRegFlag}
                Assert.Contains("""" & name & """", text)
            Next
            ' A second start with the same name and HOME must exit on its own within 20 seconds
            ' while the first keeps running.
            Dim second As Process = Process.Start(info)
            Assert.True(second.WaitForExit(20000))
            Assert.False(first.HasExited)
        Finally
            first.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub RegistryValueWrittenReadsBackAndOneNeverWrittenReadsEmpty()
        ' Writing creates the missing key.
        RegAccess7.SetReg("Software\prmPersonalTest\New", "Name", "value")
        Assert.Equal("value", RegAccess7.GetReg("Software\prmPersonalTest\New", "Name"))
        ' A missing value and a missing key both read as "".
        Assert.Equal("", RegAccess7.GetReg("Software\prmPersonalTest\New", "Other"))
        Assert.Equal("", RegAccess7.GetReg("Software\prmPersonalTest\Missing", "Name"))
    End Sub

    <Fact>
    Public Sub ProgramNameTblSkipsIncompleteLinesCutsLongNamesAndAppends()
        ' An existing entry shows that loading appends after it rather than replacing it.
        ProcessInfoCnt = 1
        ReDim ProcessInfoTbl(1)
        ProcessInfoTbl(1).ProcessName = "kept"
        ' Tracing the lines: "onlyone" has no comma, and ",noprocess" and "noname," each lack a
        ' field, so all three are skipped. "extra" is ignored. The 30-character name is cut to 25
        ' and the 151-character real name to 128, which gives a count of 3.
        CSVPath = TempFile("onlyone", ",noprocess", "noname,", "sleep,スリープ,extra",
                           New String("あ"c, 30) & ",a" & New String("い"c, 150))
        MakeProgramNameTbl()

        Assert.Equal(3, ProcessInfoCnt)
        Assert.Equal("kept", ProcessInfoTbl(1).ProcessName)
        Assert.Equal("sleep", ProcessInfoTbl(2).ProcessName)
        Assert.Equal("スリープ", ProcessInfoTbl(2).ProcessRealName)
        Assert.Equal(New String("あ"c, 25), ProcessInfoTbl(3).ProcessName)
        Assert.Equal("a" & New String("い"c, 127), ProcessInfoTbl(3).ProcessRealName)
    End Sub

    <Fact>
    Public Sub TrapAndExceptTblsTakeEachNonEmptyLineWhole()
        TrapInfoCnt = 0
        ' The blank line is skipped, and "my app" keeps its space.
        TrapCSV = TempFile("notepad", "", "my app")
        MaketrapNameTbl()
        ExceptCnt = 0
        ExceptTxt = TrapCSV
        MakeExceptNameTbl()

        Assert.Equal(2, TrapInfoCnt)
        Assert.Equal({"notepad", "my app"}, TrapInfoTbl.Skip(1))
        Assert.Equal(2, ExceptCnt)
        Assert.Equal({"notepad", "my app"}, Excepttbl.Skip(1))
    End Sub

    <Fact>
    Public Sub RunningProcessesAreDistinctAndExclusionsFollowCaseSw()
        Dim self As String = Process.GetCurrentProcess.ProcessName
        Dim tbl() As String = Nothing
        Dim cnt As Integer
        ExceptCnt = 0
        GetRunningProcess(tbl, cnt)
        ' Index 0 and any slots past cnt are left out.
        Dim names As String() = tbl.Skip(1).Take(cnt).ToArray()
        ' Each running name appears once, even when several processes share it.
        Assert.Equal(names.Distinct().Count(), cnt)
        Assert.Contains(self, names)

        ExceptCnt = 1
        ' With CaseSw False, the upper-case exclusion still removes this process. With CaseSw True
        ' only the exact name does.
        Excepttbl = {"", UCase(self)}
        CaseSw = False
        GetRunningProcess(tbl, cnt)
        Assert.DoesNotContain(self, tbl.Skip(1).Take(cnt))
        CaseSw = True
        GetRunningProcess(tbl, cnt)
        Assert.Contains(self, tbl.Skip(1).Take(cnt))
        Excepttbl = {"", self}
        GetRunningProcess(tbl, cnt)
        Assert.DoesNotContain(self, tbl.Skip(1).Take(cnt))
        ' Cleared so later tests see no exclusions.
        ExceptCnt = 0
    End Sub

End Class
