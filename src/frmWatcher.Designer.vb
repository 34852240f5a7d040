<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWatcher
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
        Me.components = New System.ComponentModel.Container
        Me.lvProcess = New System.Windows.Forms.ListView
        Me.chStart = New System.Windows.Forms.ColumnHeader
        Me.chProcess = New System.Windows.Forms.ColumnHeader
        Me.chName = New System.Windows.Forms.ColumnHeader
        Me.chEnd = New System.Windows.Forms.ColumnHeader
        Me.btnParam = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lvProcess
        '
        Me.lvProcess.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvProcess.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chStart, Me.chProcess, Me.chName, Me.chEnd})
        Me.lvProcess.FullRowSelect = True
        Me.lvProcess.Location = New System.Drawing.Point(12, 12)
        Me.lvProcess.Name = "lvProcess"
        Me.lvProcess.Size = New System.Drawing.Size(600, 300)
        Me.lvProcess.TabIndex = 0
        Me.lvProcess.UseCompatibleStateImageBehavior = False
        Me.lvProcess.View = System.Windows.Forms.View.Details
        '
        'chStart
        '
        Me.chStart.Text = "起動時刻"
        Me.chStart.Width = 130
        '
        'chProcess
        '
        Me.chProcess.Text = "プロセス名"
        Me.chProcess.Width = 150
        '
        'chName
        '
        Me.chName.Text = "プログラム名称"
        Me.chName.Width = 180
        '
        'chEnd
        '
        Me.chEnd.Text = "終了時刻"
        Me.chEnd.Width = 130
        '
        'btnParam
        '
        Me.btnParam.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnParam.Location = New System.Drawing.Point(512, 322)
        Me.btnParam.Name = "btnParam"
        Me.btnParam.Size = New System.Drawing.Size(100, 23)
        Me.btnParam.TabIndex = 1
        Me.btnParam.Text = "パラメータ設定"
        Me.btnParam.UseVisualStyleBackColor = True
        '
        'frmWatcher
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 357)
        Me.Controls.Add(Me.btnParam)
        Me.Controls.Add(Me.lvProcess)
        Me.Name = "frmWatcher"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvProcess As System.Windows.Forms.ListView
    Friend WithEvents chStart As System.Windows.Forms.ColumnHeader
    Friend WithEvents chProcess As System.Windows.Forms.ColumnHeader
    Friend WithEvents chName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chEnd As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnParam As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
