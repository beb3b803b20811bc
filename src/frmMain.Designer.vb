<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.cmnuKanryou = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuExecCondition = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuWaiting = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuComplete = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuCompleteTerm = New System.Windows.Forms.ToolStripMenuItem
        Me.CPU低負荷 = New System.Windows.Forms.ToolStripMenuItem
        Me.アプリ終了 = New System.Windows.Forms.ToolStripMenuItem
        Me.強制終了 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuItemDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuKill = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuAddPID = New System.Windows.Forms.ToolStripMenuItem
        Me.btnExec = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnClr = New System.Windows.Forms.Button
        Me.btnSetting = New System.Windows.Forms.Button
        Me.cmnuHimitsu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuiPriority = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuiWait = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuiTrash = New System.Windows.Forms.ToolStripMenuItem
        Me.lvFileList = New System.Windows.Forms.ListView
        Me.Condition = New System.Windows.Forms.ColumnHeader
        Me.CompleteTerms = New System.Windows.Forms.ColumnHeader
        Me.Command = New System.Windows.Forms.ColumnHeader
        Me.FilePath = New System.Windows.Forms.ColumnHeader
        Me.AppPath = New System.Windows.Forms.ColumnHeader
        Me.CmdProcess = New System.Windows.Forms.ColumnHeader
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblGroup = New System.Windows.Forms.Label
        Me.cbMainGroup = New System.Windows.Forms.ComboBox
        Me.cmnuWinCond = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.アプリのウィンドウ = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuWinNormal = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuWinMinimize = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuWinHide = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuKanryou.SuspendLayout()
        Me.cmnuHimitsu.SuspendLayout()
        Me.cmnuWinCond.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmnuKanryou
        '
        Me.cmnuKanryou.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuExecCondition, Me.cmnuCompleteTerm, Me.ToolStripSeparator1, Me.cmnuItemDelete, Me.cmnuEdit, Me.cmnuKill, Me.ToolStripSeparator2, Me.cmnuOpen, Me.cmnuAddPID})
        Me.cmnuKanryou.Name = "cmnuKanryou"
        Me.cmnuKanryou.Size = New System.Drawing.Size(143, 170)
        '
        'cmnuExecCondition
        '
        Me.cmnuExecCondition.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuWaiting, Me.cmnuComplete})
        Me.cmnuExecCondition.Name = "cmnuExecCondition"
        Me.cmnuExecCondition.Size = New System.Drawing.Size(142, 22)
        Me.cmnuExecCondition.Text = "実行状態変更"
        '
        'cmnuWaiting
        '
        Me.cmnuWaiting.Name = "cmnuWaiting"
        Me.cmnuWaiting.Size = New System.Drawing.Size(115, 22)
        Me.cmnuWaiting.Text = "実行待ち"
        '
        'cmnuComplete
        '
        Me.cmnuComplete.Name = "cmnuComplete"
        Me.cmnuComplete.Size = New System.Drawing.Size(115, 22)
        Me.cmnuComplete.Text = "完了"
        '
        'cmnuCompleteTerm
        '
        Me.cmnuCompleteTerm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CPU低負荷, Me.アプリ終了, Me.強制終了})
        Me.cmnuCompleteTerm.Name = "cmnuCompleteTerm"
        Me.cmnuCompleteTerm.Size = New System.Drawing.Size(142, 22)
        Me.cmnuCompleteTerm.Text = "完了条件変更"
        '
        'CPU低負荷
        '
        Me.CPU低負荷.Name = "CPU低負荷"
        Me.CPU低負荷.Size = New System.Drawing.Size(129, 22)
        Me.CPU低負荷.Text = "CPU低負荷"
        '
        'アプリ終了
        '
        Me.アプリ終了.Name = "アプリ終了"
        Me.アプリ終了.Size = New System.Drawing.Size(129, 22)
        Me.アプリ終了.Text = "アプリ終了"
        '
        '強制終了
        '
        Me.強制終了.Name = "強制終了"
        Me.強制終了.Size = New System.Drawing.Size(129, 22)
        Me.強制終了.Text = "強制終了"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(139, 6)
        '
        'cmnuItemDelete
        '
        Me.cmnuItemDelete.Name = "cmnuItemDelete"
        Me.cmnuItemDelete.Size = New System.Drawing.Size(142, 22)
        Me.cmnuItemDelete.Text = "削除"
        '
        'cmnuEdit
        '
        Me.cmnuEdit.Name = "cmnuEdit"
        Me.cmnuEdit.Size = New System.Drawing.Size(142, 22)
        Me.cmnuEdit.Text = "編集"
        '
        'cmnuKill
        '
        Me.cmnuKill.Name = "cmnuKill"
        Me.cmnuKill.Size = New System.Drawing.Size(142, 22)
        Me.cmnuKill.Text = "強制終了"
        Me.cmnuKill.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(139, 6)
        '
        'cmnuOpen
        '
        Me.cmnuOpen.Name = "cmnuOpen"
        Me.cmnuOpen.Size = New System.Drawing.Size(142, 22)
        Me.cmnuOpen.Text = "フォルダを開く"
        '
        'cmnuAddPID
        '
        Me.cmnuAddPID.Name = "cmnuAddPID"
        Me.cmnuAddPID.Size = New System.Drawing.Size(142, 22)
        Me.cmnuAddPID.Text = "PIDを追加"
        '
        'btnExec
        '
        Me.btnExec.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExec.Location = New System.Drawing.Point(16, 241)
        Me.btnExec.Name = "btnExec"
        Me.btnExec.Size = New System.Drawing.Size(42, 26)
        Me.btnExec.TabIndex = 1
        Me.btnExec.Text = "実行"
        Me.ttMain.SetToolTip(Me.btnExec, "連続実行を開始します")
        Me.btnExec.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Enabled = False
        Me.btnCancel.Location = New System.Drawing.Point(73, 241)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(42, 26)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "中止"
        Me.ttMain.SetToolTip(Me.btnCancel, "実行を中止します")
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnClr
        '
        Me.btnClr.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClr.Location = New System.Drawing.Point(157, 241)
        Me.btnClr.Name = "btnClr"
        Me.btnClr.Size = New System.Drawing.Size(42, 26)
        Me.btnClr.TabIndex = 3
        Me.btnClr.Text = "CLR"
        Me.ttMain.SetToolTip(Me.btnClr, "リストのアイテムをすべて削除します")
        Me.btnClr.UseVisualStyleBackColor = True
        '
        'btnSetting
        '
        Me.btnSetting.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSetting.ContextMenuStrip = Me.cmnuHimitsu
        Me.btnSetting.Location = New System.Drawing.Point(236, 241)
        Me.btnSetting.Name = "btnSetting"
        Me.btnSetting.Size = New System.Drawing.Size(42, 26)
        Me.btnSetting.TabIndex = 4
        Me.btnSetting.Text = "設定"
        Me.ttMain.SetToolTip(Me.btnSetting, "拡張子ごとの設定を行います")
        Me.btnSetting.UseVisualStyleBackColor = True
        '
        'cmnuHimitsu
        '
        Me.cmnuHimitsu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuiPriority, Me.cmnuiWait, Me.cmnuiTrash})
        Me.cmnuHimitsu.Name = "cmnuHimitsu"
        Me.cmnuHimitsu.Size = New System.Drawing.Size(197, 70)
        '
        'cmnuiPriority
        '
        Me.cmnuiPriority.CheckOnClick = True
        Me.cmnuiPriority.Name = "cmnuiPriority"
        Me.cmnuiPriority.Size = New System.Drawing.Size(196, 22)
        Me.cmnuiPriority.Text = "優先度高"
        '
        'cmnuiWait
        '
        Me.cmnuiWait.CheckOnClick = True
        Me.cmnuiWait.Name = "cmnuiWait"
        Me.cmnuiWait.Size = New System.Drawing.Size(196, 22)
        Me.cmnuiWait.Text = "待ち時間=10秒"
        '
        'cmnuiTrash
        '
        Me.cmnuiTrash.CheckOnClick = True
        Me.cmnuiTrash.Name = "cmnuiTrash"
        Me.cmnuiTrash.Size = New System.Drawing.Size(196, 22)
        Me.cmnuiTrash.Text = "完了毎にごみ箱を空にする"
        '
        'lvFileList
        '
        Me.lvFileList.AllowDrop = True
        Me.lvFileList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvFileList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Condition, Me.CompleteTerms, Me.Command, Me.FilePath, Me.AppPath, Me.CmdProcess})
        Me.lvFileList.ContextMenuStrip = Me.cmnuKanryou
        Me.lvFileList.FullRowSelect = True
        Me.lvFileList.Location = New System.Drawing.Point(16, 31)
        Me.lvFileList.Name = "lvFileList"
        Me.lvFileList.Size = New System.Drawing.Size(262, 202)
        Me.lvFileList.TabIndex = 0
        Me.ttMain.SetToolTip(Me.lvFileList, "ファイルをDrag&Dropすると、そのファイルの" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "パスと実行条件が追加されま" & _
                "す。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "項目選択して右クリックでメニ" & _
                "ュー表示、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ダブルクリックで項目編集ができます。")
        Me.lvFileList.UseCompatibleStateImageBehavior = False
        Me.lvFileList.View = System.Windows.Forms.View.Details
        '
        'Condition
        '
        Me.Condition.Text = "実行状態"
        Me.Condition.Width = 70
        '
        'CompleteTerms
        '
        Me.CompleteTerms.Text = "完了条件"
        Me.CompleteTerms.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CompleteTerms.Width = 70
        '
        'Command
        '
        Me.Command.Text = "Command"
        Me.Command.Width = 150
        '
        'FilePath
        '
        Me.FilePath.Text = "Path"
        '
        'AppPath
        '
        Me.AppPath.Text = "AppPath"
        '
        'CmdProcess
        '
        Me.CmdProcess.Text = "処理"
        '
        'lblGroup
        '
        Me.lblGroup.AutoSize = True
        Me.lblGroup.Location = New System.Drawing.Point(37, 11)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(67, 12)
        Me.lblGroup.TabIndex = 5
        Me.lblGroup.Text = "設定グループ"
        '
        'cbMainGroup
        '
        Me.cbMainGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbMainGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMainGroup.FormattingEnabled = True
        Me.cbMainGroup.Location = New System.Drawing.Point(105, 6)
        Me.cbMainGroup.Name = "cbMainGroup"
        Me.cbMainGroup.Size = New System.Drawing.Size(149, 20)
        Me.cbMainGroup.TabIndex = 6
        '
        'cmnuWinCond
        '
        Me.cmnuWinCond.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.アプリのウィンドウ})
        Me.cmnuWinCond.Name = "cmnuWinCond"
        Me.cmnuWinCond.Size = New System.Drawing.Size(149, 26)
        '
        'アプリのウィンドウ
        '
        Me.アプリのウィンドウ.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuWinNormal, Me.cmnuWinMinimize, Me.cmnuWinHide})
        Me.アプリのウィンドウ.Name = "アプリのウィンドウ"
        Me.アプリのウィンドウ.Size = New System.Drawing.Size(148, 22)
        Me.アプリのウィンドウ.Text = "アプリのウィンドウ"
        '
        'cmnuWinNormal
        '
        Me.cmnuWinNormal.Name = "cmnuWinNormal"
        Me.cmnuWinNormal.Size = New System.Drawing.Size(113, 22)
        Me.cmnuWinNormal.Text = "通常"
        '
        'cmnuWinMinimize
        '
        Me.cmnuWinMinimize.Name = "cmnuWinMinimize"
        Me.cmnuWinMinimize.Size = New System.Drawing.Size(113, 22)
        Me.cmnuWinMinimize.Text = "最小化"
        '
        'cmnuWinHide
        '
        Me.cmnuWinHide.Name = "cmnuWinHide"
        Me.cmnuWinHide.Size = New System.Drawing.Size(113, 22)
        Me.cmnuWinHide.Text = "表示なし"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 273)
        Me.ContextMenuStrip = Me.cmnuWinCond
        Me.Controls.Add(Me.cbMainGroup)
        Me.Controls.Add(Me.lblGroup)
        Me.Controls.Add(Me.lvFileList)
        Me.Controls.Add(Me.btnSetting)
        Me.Controls.Add(Me.btnClr)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnExec)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(300, 300)
        Me.Name = "frmMain"
        Me.Text = "ExecS"
        Me.cmnuKanryou.ResumeLayout(False)
        Me.cmnuHimitsu.ResumeLayout(False)
        Me.cmnuWinCond.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvFileList As System.Windows.Forms.ListView
    Friend WithEvents Condition As System.Windows.Forms.ColumnHeader
    Friend WithEvents Command As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnExec As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnClr As System.Windows.Forms.Button
    Friend WithEvents CompleteTerms As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmnuKanryou As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FilePath As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnuItemDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnSetting As System.Windows.Forms.Button
    Friend WithEvents CmdProcess As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AppPath As System.Windows.Forms.ColumnHeader
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents cmnuCompleteTerm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CPU低負荷 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents アプリ終了 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuExecCondition As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuWaiting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuComplete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuHimitsu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuiPriority As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuiWait As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblGroup As System.Windows.Forms.Label
    Friend WithEvents cbMainGroup As System.Windows.Forms.ComboBox
    Friend WithEvents cmnuWinCond As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents アプリのウィンドウ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuWinNormal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuWinMinimize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuWinHide As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuKill As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuiTrash As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuAddPID As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 強制終了 As System.Windows.Forms.ToolStripMenuItem

End Class
