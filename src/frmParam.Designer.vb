<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParam
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmParam))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbY = New System.Windows.Forms.RadioButton
        Me.rbN = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtIntvl = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnCSV = New System.Windows.Forms.Button
        Me.txtCSV = New System.Windows.Forms.TextBox
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.OFD = New System.Windows.Forms.OpenFileDialog
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtTrap = New System.Windows.Forms.TextBox
        Me.btnTrap = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.RBTrN = New System.Windows.Forms.RadioButton
        Me.RBTrY = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.RBCaseN = New System.Windows.Forms.RadioButton
        Me.RBcaseY = New System.Windows.Forms.RadioButton
        Me.OFD2 = New System.Windows.Forms.OpenFileDialog
        Me.txtExcept = New System.Windows.Forms.TextBox
        Me.btnExcept = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnTori = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbY)
        Me.GroupBox1.Controls.Add(Me.rbN)
        Me.GroupBox1.Location = New System.Drawing.Point(19, 18)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(291, 50)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "起動時データ取り扱い"
        '
        'rbY
        '
        Me.rbY.AutoSize = True
        Me.rbY.Location = New System.Drawing.Point(122, 18)
        Me.rbY.Name = "rbY"
        Me.rbY.Size = New System.Drawing.Size(74, 16)
        Me.rbY.TabIndex = 1
        Me.rbY.Text = "対象とする"
        Me.rbY.UseVisualStyleBackColor = True
        '
        'rbN
        '
        Me.rbN.AutoSize = True
        Me.rbN.Checked = True
        Me.rbN.Location = New System.Drawing.Point(16, 18)
        Me.rbN.Name = "rbN"
        Me.rbN.Size = New System.Drawing.Size(84, 16)
        Me.rbN.TabIndex = 0
        Me.rbN.TabStop = True
        Me.rbN.Text = "対象としない"
        Me.rbN.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(26, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "監視間隔"
        '
        'txtIntvl
        '
        Me.txtIntvl.Location = New System.Drawing.Point(85, 77)
        Me.txtIntvl.MaxLength = 4
        Me.txtIntvl.Name = "txtIntvl"
        Me.txtIntvl.Size = New System.Drawing.Size(35, 19)
        Me.txtIntvl.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(126, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(17, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "秒"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(36, 229)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(179, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "プログラム名称定義CSVファイル指定"
        '
        'btnCSV
        '
        Me.btnCSV.Location = New System.Drawing.Point(226, 224)
        Me.btnCSV.Name = "btnCSV"
        Me.btnCSV.Size = New System.Drawing.Size(75, 23)
        Me.btnCSV.TabIndex = 3
        Me.btnCSV.Text = "参照"
        Me.btnCSV.UseVisualStyleBackColor = True
        '
        'txtCSV
        '
        Me.txtCSV.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtCSV.Location = New System.Drawing.Point(28, 253)
        Me.txtCSV.Name = "txtCSV"
        Me.txtCSV.ReadOnly = True
        Me.txtCSV.Size = New System.Drawing.Size(273, 19)
        Me.txtCSV.TabIndex = 6
        Me.txtCSV.TabStop = False
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(60, 404)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 7
        Me.ButtonOK.Text = "設定"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(196, 404)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 8
        Me.ButtonCancel.Text = "キャンセル"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'OFD
        '
        Me.OFD.DefaultExt = "*.csv"
        Me.OFD.FileName = "OpenFileDialog1"
        Me.OFD.Filter = "CSVファイル(*.csv)|*.csv"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtTrap)
        Me.GroupBox2.Controls.Add(Me.btnTrap)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.RBTrN)
        Me.GroupBox2.Controls.Add(Me.RBTrY)
        Me.GroupBox2.Location = New System.Drawing.Point(21, 108)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(289, 107)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "特定プロセストラップ指定"
        '
        'txtTrap
        '
        Me.txtTrap.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtTrap.Location = New System.Drawing.Point(4, 77)
        Me.txtTrap.Name = "txtTrap"
        Me.txtTrap.ReadOnly = True
        Me.txtTrap.Size = New System.Drawing.Size(273, 19)
        Me.txtTrap.TabIndex = 9
        Me.txtTrap.TabStop = False
        '
        'btnTrap
        '
        Me.btnTrap.Location = New System.Drawing.Point(202, 48)
        Me.btnTrap.Name = "btnTrap"
        Me.btnTrap.Size = New System.Drawing.Size(75, 23)
        Me.btnTrap.TabIndex = 8
        Me.btnTrap.Text = "参照"
        Me.btnTrap.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(23, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(171, 12)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "プロセス名称定義Textファイル指定"
        '
        'RBTrN
        '
        Me.RBTrN.AutoSize = True
        Me.RBTrN.Location = New System.Drawing.Point(120, 26)
        Me.RBTrN.Name = "RBTrN"
        Me.RBTrN.Size = New System.Drawing.Size(84, 16)
        Me.RBTrN.TabIndex = 1
        Me.RBTrN.Text = "トラップしない"
        Me.RBTrN.UseVisualStyleBackColor = True
        '
        'RBTrY
        '
        Me.RBTrY.AutoSize = True
        Me.RBTrY.Checked = True
        Me.RBTrY.Location = New System.Drawing.Point(14, 26)
        Me.RBTrY.Name = "RBTrY"
        Me.RBTrY.Size = New System.Drawing.Size(74, 16)
        Me.RBTrY.TabIndex = 0
        Me.RBTrY.TabStop = True
        Me.RBTrY.Text = "トラップする"
        Me.RBTrY.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RBCaseN)
        Me.GroupBox3.Controls.Add(Me.RBcaseY)
        Me.GroupBox3.Location = New System.Drawing.Point(21, 348)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(289, 47)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "プロセストラップ、除外で大文字と小文字を区別する"
        '
        'RBCaseN
        '
        Me.RBCaseN.AutoSize = True
        Me.RBCaseN.Location = New System.Drawing.Point(121, 18)
        Me.RBCaseN.Name = "RBCaseN"
        Me.RBCaseN.Size = New System.Drawing.Size(76, 16)
        Me.RBCaseN.TabIndex = 3
        Me.RBCaseN.Text = "区別しない"
        Me.RBCaseN.UseVisualStyleBackColor = True
        '
        'RBcaseY
        '
        Me.RBcaseY.AutoSize = True
        Me.RBcaseY.Checked = True
        Me.RBcaseY.Location = New System.Drawing.Point(15, 18)
        Me.RBcaseY.Name = "RBcaseY"
        Me.RBcaseY.Size = New System.Drawing.Size(66, 16)
        Me.RBcaseY.TabIndex = 2
        Me.RBcaseY.TabStop = True
        Me.RBcaseY.Text = "区別する"
        Me.RBcaseY.UseVisualStyleBackColor = True
        '
        'OFD2
        '
        Me.OFD2.DefaultExt = "*.txt"
        Me.OFD2.FileName = "OpenFileDialog1"
        Me.OFD2.Filter = "Textファイル(*.txt)|*.txt"
        '
        'txtExcept
        '
        Me.txtExcept.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtExcept.Location = New System.Drawing.Point(28, 320)
        Me.txtExcept.Name = "txtExcept"
        Me.txtExcept.ReadOnly = True
        Me.txtExcept.Size = New System.Drawing.Size(273, 19)
        Me.txtExcept.TabIndex = 9
        Me.txtExcept.TabStop = False
        '
        'btnExcept
        '
        Me.btnExcept.Location = New System.Drawing.Point(145, 289)
        Me.btnExcept.Name = "btnExcept"
        Me.btnExcept.Size = New System.Drawing.Size(75, 23)
        Me.btnExcept.TabIndex = 4
        Me.btnExcept.Text = "参照"
        Me.btnExcept.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(29, 288)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(114, 24)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "特定プロセス監視対象" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "除外Textファイル指定"
        '
        'btnTori
        '
        Me.btnTori.Location = New System.Drawing.Point(226, 289)
        Me.btnTori.Name = "btnTori"
        Me.btnTori.Size = New System.Drawing.Size(75, 23)
        Me.btnTori.TabIndex = 5
        Me.btnTori.Text = "取り消し"
        Me.btnTori.UseVisualStyleBackColor = True
        '
        'frmParam
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(334, 438)
        Me.Controls.Add(Me.btnTori)
        Me.Controls.Add(Me.txtExcept)
        Me.Controls.Add(Me.btnExcept)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.txtCSV)
        Me.Controls.Add(Me.btnCSV)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtIntvl)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmParam"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "パラメータ設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtIntvl As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rbN As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnCSV As System.Windows.Forms.Button
    Friend WithEvents txtCSV As System.Windows.Forms.TextBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents rbY As System.Windows.Forms.RadioButton
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtTrap As System.Windows.Forms.TextBox
    Friend WithEvents btnTrap As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents RBTrN As System.Windows.Forms.RadioButton
    Friend WithEvents RBTrY As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RBCaseN As System.Windows.Forms.RadioButton
    Friend WithEvents RBcaseY As System.Windows.Forms.RadioButton
    Friend WithEvents OFD2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtExcept As System.Windows.Forms.TextBox
    Friend WithEvents btnExcept As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnTori As System.Windows.Forms.Button
End Class
