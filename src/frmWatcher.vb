''' <summary>
''' The main window: one row for each program run seen, from its start to its end.
''' </summary>
Public Class frmWatcher

    ''' <summary>
    ''' WatchIntvl holds seconds and Interval takes milliseconds, so a setting of 5 becomes 5000.
    ''' The first WatchProcess runs only after one full interval.
    ''' </summary>
    Private Sub frmWatcher_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Title
        Me.Timer1.Interval = WatchIntvl * 1000
        Me.Timer1.Start()
    End Sub

    Private Sub btnParam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnParam.Click
        Using frm As New frmParam
            frm.ShowDialog(Me)
        End Using
        ' The interval is set again after the dialog closes because OK in frmParam can change
        ' WatchIntvl. The form test shows it going from 7 to 2.
        Me.Timer1.Interval = WatchIntvl * 1000
    End Sub

    ''' <summary>
    ''' Trap entries that come while the notice is open wait in TrapTblDisp for the next one.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Watching runs before the check, so traps found in this tick appear in this same notice.
        WatchProcess()
        ' MsgBox is modal, but later ticks can still run while it is open. TrapDispFlag makes
        ' those ticks skip this block, so their entries pile up for the next notice.
        If TrapTblDispCnt > 0 And TrapDispFlag = False Then
            TrapDispFlag = True
            Dim msg As String = ""
            For i As Integer = 1 To TrapTblDispCnt
                msg = msg & TrapTblDisp(i).Wtime.ToString & " " & TrapTblDisp(i).PrName & vbCrLf
            Next
            ' The count is cleared before the notice opens. Entries added during the notice
            ' therefore start again at index 1.
            TrapTblDispCnt = 0
            MsgBox(msg, MsgBoxStyle.OkOnly, Title)
            TrapDispFlag = False
        End If
    End Sub

    ''' <summary>
    ''' One watch step: names in RunTbl2 that RunTbl1 lacks have started, names in RunTbl1 that
    ''' RunTbl2 lacks have ended, and RunTbl2 then becomes RunTbl1.
    ''' </summary>
    Public Sub WatchProcess()
        ' One timestamp serves the whole step, so starts and ends found together carry the same
        ' time.
        Dim wtime As Date = Now
        Dim wk1 As Integer
        Dim wk2 As Integer

        ' Fills RunTbl2 from index 1 up to RunTblCount2. Index 0 is unused.
        GetRunningProcess(RunTbl2, RunTblCount2)
        For wk1 = 1 To RunTblCount2
            If Not InRunTbl(RunTbl2(wk1), RunTbl1, RunTblCount1) Then
                ' Each new row has four columns: the time seen, the name, the real name from
                ' ProcessInfoTbl (or blank) and the end time. The end time stays blank until the
                ' name disappears.
                Dim item As New ListViewItem(wtime.ToString)
                item.SubItems.Add(RunTbl2(wk1))
                item.SubItems.Add("")
                ' The lookup is case-sensitive, and the first matching entry wins.
                For wk2 = 1 To ProcessInfoCnt
                    If ProcessInfoTbl(wk2).ProcessName = RunTbl2(wk1) Then
                        item.SubItems(2).Text = ProcessInfoTbl(wk2).ProcessRealName
                        Exit For
                    End If
                Next
                item.SubItems.Add("")
                Me.lvProcess.Items.Add(item)

                If TrapSw = True Then
                    ' Matched as GetRunningProcess matches exclusions.
                    TrapMtx.WaitOne()
                    For wk2 = 1 To TrapInfoCnt
                        ' With CaseSw False, the trap entry "PRMSLEEP" matches the running name
                        ' "prmsleep" through UCase. With CaseSw True it does not. Exit For adds at
                        ' most one entry per started name.
                        If RunTbl2(wk1) = TrapInfoTbl(wk2) Or _
                           (CaseSw = False And UCase(RunTbl2(wk1)) = UCase(TrapInfoTbl(wk2))) Then
                            TrapTblDispCnt = TrapTblDispCnt + 1
                            ' ReDim Preserve grows the table by one and keeps earlier entries.
                            ReDim Preserve TrapTblDisp(TrapTblDispCnt)
                            TrapTblDisp(TrapTblDispCnt).Wtime = wtime
                            TrapTblDisp(TrapTblDispCnt).PrName = RunTbl2(wk1)
                            Exit For
                        End If
                    Next
                    TrapMtx.ReleaseMutex()
                End If
            End If
        Next

        For wk1 = 1 To RunTblCount1
            If Not InRunTbl(RunTbl1(wk1), RunTbl2, RunTblCount2) Then
                For Each item As ListViewItem In Me.lvProcess.Items
                    ' Only rows whose end column is still blank are closed. Rows from earlier runs
                    ' of the same name keep their own end times.
                    If item.SubItems(1).Text = RunTbl1(wk1) And item.SubItems(3).Text = "" Then
                        item.SubItems(3).Text = wtime.ToString
                    End If
                Next
            End If
        Next

        RunTblCount1 = RunTblCount2
        ' The snapshot is copied element by element into a fresh array instead of pointing RunTbl1
        ' at RunTbl2.
        ReDim RunTbl1(RunTblCount1)
        For wk1 = 1 To RunTblCount1
            RunTbl1(wk1) = RunTbl2(wk1)
        Next
    End Sub

    ''' <summary>
    ''' Exact, case-sensitive linear search over indexes 1 to RunTblCount. A count of 0 returns
    ''' False.
    ''' </summary>
    Private Function InRunTbl(ByVal name As String, ByVal RunTbl() As String, ByVal RunTblCount As Integer) As Boolean
        For wk As Integer = 1 To RunTblCount
            If RunTbl(wk) = name Then Return True
        Next
        Return False
    End Function

End Class
