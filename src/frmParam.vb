''' <summary>
''' A settings dialog: on load it copies the shared monitoring settings into its controls, and on OK
''' it validates the interval, saves each setting with SetReg under RegKey, and rebuilds the
''' process-name, trap and exclusion tables. Cancel closes without saving anything. The trap and
''' exclusion tables are reset or rebuilt only while TrapMtx or ExceptMtx is held. Each is either
''' built from its file, when the path is non-empty and the file exists, or emptied to a count of
''' zero.
''' </summary>
Public Class frmParam

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' sw becomes True only if the text is non-empty, numeric, fits an Integer and is above
        ' zero. For example, "1.5" passes IsNumeric but fails TryParse, and "0" fails the last
        ' check.
        Dim sw As Boolean = False
        Dim intvl As Integer
        If Me.txtIntvl.Text <> "" Then
            If IsNumeric(Me.txtIntvl.Text) Then
                If Integer.TryParse(Me.txtIntvl.Text, intvl) Then
                    If intvl > 0 Then
                        sw = True
                    End If
                End If
            End If
        End If
        ' With an invalid interval nothing is saved and the form stays open.
        If sw = False Then
            MsgBox("監視間隔の設定が正しくありません。", MsgBoxStyle.OkOnly, Title)
        Else
            ' Stored as "1" when rbY is checked and "0" otherwise; the Load handler maps "1" back
            ' to rbY.
            WatchFirst = "0"
            If Me.rbY.Checked Then
                WatchFirst = "1"
            End If
            SetReg(RegKey, RegWatchFirst, WatchFirst)
            WatchIntvl = intvl
            SetReg(RegKey, RegWatchIntvl, WatchIntvl.ToString())
            CSVPath = Me.txtCSV.Text
            SetReg(RegKey, RegCSVPath, CSVPath)

            ' An empty path and a missing file both end with a zero count and a two-element
            ' ProcessInfoTbl (indices 0 and 1).
            If CSVPath <> "" Then
                If IO.File.Exists(CSVPath) Then
                    ' The count is zeroed before MakeProgramNameTbl runs.
                    ProcessInfoCnt = 0
                    'プログラム名称定義テーブルの作成
                    MakeProgramNameTbl()
                Else  'CSVファイルが指定されていない場合の処理
                    ProcessInfoCnt = 0
                    ReDim ProcessInfoTbl(1)
                End If
            Else
                ProcessInfoCnt = 0
                ReDim ProcessInfoTbl(1)
            End If

            'プロセストラップスイッチ
            TrapSw = Me.RBTrY.Checked
            ' The switch is saved as "Y" or "N", not as a Boolean.
            If TrapSw = True Then
                SetReg(RegKey, RegTrapSw, "Y")
            Else
                SetReg(RegKey, RegTrapSw, "N")
            End If
            'プロセストラップCSV定義ファイルパス
            TrapCSV = Me.txtTrap.Text
            SetReg(RegKey, RegTrapCSV, TrapCSV)

            If TrapCSV <> "" Then
                If IO.File.Exists(TrapCSV) Then
                    ' The counter reset and table rebuild sit between WaitOne and ReleaseMutex, so
                    ' both change under TrapMtx.
                    TrapMtx.WaitOne()
                    TrapInfoCnt = 0
                    'プロセストラップテーブルの作成
                    MaketrapNameTbl()
                    TrapMtx.ReleaseMutex()
                Else  'Texファイルが指定されていない場合の処理
                    TrapMtx.WaitOne()
                    TrapInfoCnt = 0
                    ReDim TrapInfoTbl(1)
                    TrapMtx.ReleaseMutex()
                End If
            Else
                TrapMtx.WaitOne()
                TrapInfoCnt = 0
                ReDim TrapInfoTbl(1)
                TrapMtx.ReleaseMutex()
            End If

            '特定プロセスで大文字と小文字の区別
            CaseSw = Me.RBcaseY.Checked
            If CaseSw = True Then
                SetReg(RegKey, RegCaseSw, "Y")
            Else
                SetReg(RegKey, RegCaseSw, "N")
            End If
            '特定プロセス監視対象除外定義ファイルパス
            ExceptTxt = Me.txtExcept.Text
            SetReg(RegKey, RegExceptTxt, ExceptTxt)

            ' Same pattern as the trap table, guarded by ExceptMtx.
            If ExceptTxt <> "" Then
                If IO.File.Exists(ExceptTxt) Then
                    ExceptMtx.WaitOne()
                    ExceptCnt = 0
                    MakeExceptNameTbl()
                    ExceptMtx.ReleaseMutex()
                Else  'Texファイルが指定されていない場合の処理
                    ExceptMtx.WaitOne()
                    ExceptCnt = 0
                    ReDim Excepttbl(1)
                    ExceptMtx.ReleaseMutex()
                End If
            Else
                ExceptMtx.WaitOne()
                ExceptCnt = 0
                ReDim Excepttbl(1)
                ExceptMtx.ReleaseMutex()
            End If

            ' The dialog closes only after every setting has been saved.
            Me.Close()
        End If
    End Sub

    Private Sub btnCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCSV.Click
        ' The text box changes only when the user confirms a file; cancelling the picker keeps the
        ' old path.
        With Me.OFD
            .Title = "プログラム名称定義CSVファイル"
            .FileName = ""
            .InitialDirectory = ApPath
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Me.txtCSV.Text = Me.OFD.FileName
            End If
        End With
    End Sub

    Private Sub frmParam_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtCSV.Text = CSVPath
        Me.txtTrap.Text = TrapCSV
        Me.txtExcept.Text = ExceptTxt
        ' rbN is set first, so one of the pair is checked even when WatchFirst is not "1".
        Me.rbN.Checked = True
        If WatchFirst = "1" Then
            Me.rbY.Checked = True
        End If
        Me.txtIntvl.Text = WatchIntvl.ToString
        Me.RBTrY.Checked = TrapSw
        Me.RBTrN.Checked = Not TrapSw
        ' Syncs the trap path controls' enabled state with the loaded switch.
        TrapBox(TrapSw)
        Me.RBcaseY.Checked = CaseSw
        Me.RBCaseN.Checked = Not CaseSw

    End Sub

    Private Sub TrapBox(ByVal Sw As Boolean)
        Me.btnTrap.Enabled = Sw
        Me.txtTrap.Enabled = Sw
    End Sub

    Private Sub RBTrY_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBTrY.CheckedChanged
        ' The trap path box and button are enabled only while Yes is selected.
        TrapBox(Me.RBTrY.Checked)
    End Sub

    Private Sub btnTrap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTrap.Click
        With Me.OFD2
            .Title = "トラッププロセス名定義Textファイル"
            .FileName = ""
            .InitialDirectory = ApPath
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Me.txtTrap.Text = Me.OFD2.FileName
            End If
        End With
    End Sub

    Private Sub btnTori_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTori.Click
        ' Clearing the path means the next OK empties the exclusion table.
        Me.txtExcept.Text = ""
    End Sub

    Private Sub btnExcept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcept.Click
        ' OFD2 is shared with the trap picker, so its title and file name are reset on each use.
        With Me.OFD2
            .Title = "特定プロセス監視対象除外Textファイル"
            .FileName = ""
            .InitialDirectory = ApPath
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Me.txtExcept.Text = Me.OFD2.FileName
            End If
        End With
    End Sub

End Class
