Imports System.IO
Imports System.Windows.Forms
Imports prmPersonal
Imports Xunit

''' <summary>
''' The forms are driven directly in code, and the results are checked in the shared module
''' variables and the registry.
''' </summary>
Public Class FormTests

    <Fact>
    Public Sub ParamShowsSettingsAndOkSavesThemAndReloadsTables()
        ' The shared values are set before Show, and the asserts below show frmParam's controls
        ' loading from them.
        WatchIntvl = 7
        WatchFirst = "1"
        TrapSw = False
        CaseSw = False
        CSVPath = ""
        TrapCSV = ""
        ExceptTxt = ""
        ' The counts start at 3, so the later asserts of 1 show that OK reset each table before
        ' loading one line from each file.
        ProcessInfoCnt = 3
        TrapInfoCnt = 3
        ExceptCnt = 3
        Dim csv As String = TempFile("sleep,スリープ")
        ' The same one-line file serves as both the trap list and the exception list.
        Dim list As String = TempFile("notepad")

        Using frm As New frmParam
            frm.Show()
            Assert.Equal("7", frm.txtIntvl.Text)
            Assert.True(frm.rbY.Checked)
            Assert.True(frm.RBTrN.Checked)
            ' The trap list box is disabled while trapping is off.
            Assert.False(frm.txtTrap.Enabled)
            Assert.True(frm.RBCaseN.Checked)

            frm.txtIntvl.Text = "2"
            frm.rbN.Checked = True
            frm.RBTrY.Checked = True
            frm.RBcaseY.Checked = True
            frm.txtCSV.Text = csv
            frm.txtTrap.Text = list
            frm.txtExcept.Text = list
            frm.ButtonOK.PerformClick()
        End Using

        Assert.Equal(2, WatchIntvl)
        ' Choosing rbN stores WatchFirst as "0", while TrapSW and CaseSW are stored as "Y".
        Assert.Equal("0", RegAccess7.GetReg(RegKey, "WatchFirst"))
        Assert.Equal("2", RegAccess7.GetReg(RegKey, "WatchIntvl"))
        Assert.Equal(csv, RegAccess7.GetReg(RegKey, "CSVPath"))
        Assert.Equal("Y", RegAccess7.GetReg(RegKey, "TrapSW"))
        Assert.Equal(list, RegAccess7.GetReg(RegKey, "TrapCSV"))
        Assert.Equal("Y", RegAccess7.GetReg(RegKey, "CaseSW"))
        Assert.Equal(list, RegAccess7.GetReg(RegKey, "ExceptionText"))
        Assert.Equal(1, ProcessInfoCnt)
        Assert.Equal("スリープ", ProcessInfoTbl(1).ProcessRealName)
        Assert.Equal(1, TrapInfoCnt)
        Assert.Equal(1, ExceptCnt)
        ' Cleared so that later tests do not exclude notepad through the shared table.
        ExceptCnt = 0
    End Sub

    <Fact>
    Public Sub WatchStepAddsARowEndsItAndTrapsByCaseSw()
        ' A copy of sleep under a name that nothing else runs.
        Dim exe As String = Path.Combine(Path.GetTempPath(), "prmsleep")
        ' The running copy takes its process name from the file name.
        File.Copy("/bin/sleep", exe, True)
        ExceptCnt = 0
        ProcessInfoCnt = 0
        CSVPath = TempFile("prmsleep,スリープ")
        MakeProgramNameTbl()
        TrapSw = True
        TrapInfoCnt = 1
        ' The baseline is taken before prmsleep starts, so the first WatchProcess sees it as
        ' started.
        GetRunningProcess(RunTbl1, RunTblCount1)

        Using frm As New frmWatcher
            ' Each case is CaseSw, the trap entry and the expected trap count. An exact match
            ' gives 1, "PRMSLEEP" with CaseSw True gives 0, and "PRMSLEEP" with CaseSw False
            ' matches through UCase and gives 1.
            For Each trap In {(True, "prmsleep", 1), (True, "PRMSLEEP", 0), (False, "PRMSLEEP", 1)}
                CaseSw = trap.Item1
                ' Index 0 is left blank because the tables start at 1.
                TrapInfoTbl = {"", trap.Item2}
                TrapTblDispCnt = 0
                Dim p As Process = Process.Start(exe, "300")
                Try
                    ' WatchProcess must not run until the process is listed.
                    Do While Process.GetProcessesByName("prmsleep").Length = 0
                        Threading.Thread.Sleep(10)
                    Loop
                    frm.WatchProcess()
                Finally
                    ' The process is killed before the second WatchProcess, which then finds it
                    ' gone and fills the end time.
                    p.Kill()
                    p.WaitForExit()
                End Try
                ' Last is needed because every case adds a new row for the same name.
                Dim row As ListViewItem = frm.lvProcess.Items.Cast(Of ListViewItem)().Last(Function(r) r.SubItems(1).Text = "prmsleep")
                Assert.Equal("スリープ", row.SubItems(2).Text)
                Assert.Equal("", row.SubItems(3).Text)
                Assert.Equal(trap.Item3, TrapTblDispCnt)
                If trap.Item3 = 1 Then Assert.Equal("prmsleep", TrapTblDisp(1).PrName)

                frm.WatchProcess()
                Assert.NotEqual("", row.SubItems(3).Text)
            Next
        End Using
        TrapSw = False
    End Sub

End Class
