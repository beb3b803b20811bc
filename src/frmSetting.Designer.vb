<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetting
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetting))
        Me.btnOK = New System.Windows.Forms.Button
        Me.lvExtSetting = New System.Windows.Forms.ListView
        Me.clmExtention = New System.Windows.Forms.ColumnHeader
        Me.clmCompleteCondition = New System.Windows.Forms.ColumnHeader
        Me.clmAppPath = New System.Windows.Forms.ColumnHeader
        Me.clmCommandString = New System.Windows.Forms.ColumnHeader
        Me.clmCmdProcess = New System.Windows.Forms.ColumnHeader
        Me.clmGroupe = New System.Windows.Forms.ColumnHeader
        Me.mnuEdit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuiDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuiEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnReturn = New System.Windows.Forms.Button
        Me.ttSetting = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblGroupe = New System.Windows.Forms.Label
        Me.cbGroup = New System.Windows.Forms.ComboBox
        Me.lvAllSetting = New System.Windows.Forms.ListView
        Me.c0 = New System.Windows.Forms.ColumnHeader
        Me.c1 = New System.Windows.Forms.ColumnHeader
        Me.c2 = New System.Windows.Forms.ColumnHeader
        Me.c3 = New System.Windows.Forms.ColumnHeader
        Me.c4 = New System.Windows.Forms.ColumnHeader
        Me.c5 = New System.Windows.Forms.ColumnHeader
        Me.mnuEdit.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(220, 256)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(46, 27)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "終了"
        Me.ttSetting.SetToolTip(Me.btnOK, "設定を終了します")
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lvExtSetting
        '
        Me.lvExtSetting.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvExtSetting.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clmExtention, Me.clmCompleteCondition, Me.clmAppPath, Me.clmCommandString, Me.clmCmdProcess, Me.clmGroupe})
        Me.lvExtSetting.ContextMenuStrip = Me.mnuEdit
        Me.lvExtSetting.FullRowSelect = True
        Me.lvExtSetting.Location = New System.Drawing.Point(14, 32)
        Me.lvExtSetting.Name = "lvExtSetting"
        Me.lvExtSetting.Size = New System.Drawing.Size(265, 212)
        Me.lvExtSetting.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvExtSetting.TabIndex = 1
        Me.ttSetting.SetToolTip(Me.lvExtSetting, "右クリックでメニューが表示されます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "また、項目のダブルク" & _
                "リックで項目の編集ができます。")
        Me.lvExtSetting.UseCompatibleStateImageBehavior = False
        Me.lvExtSetting.View = System.Windows.Forms.View.Details
        '
        'clmExtention
        '
        Me.clmExtention.Text = "拡張子"
        '
        'clmCompleteCondition
        '
        Me.clmCompleteCondition.Text = "完了条件"
        '
        'clmAppPath
        '
        Me.clmAppPath.Text = "AppPath"
        '
        'clmCommandString
        '
        Me.clmCommandString.Text = "CommandString"
        '
        'clmCmdProcess
        '
        Me.clmCmdProcess.Text = "Command処理方法"
        '
        'clmGroupe
        '
        Me.clmGroupe.Text = "グループ"
        '
        'mnuEdit
        '
        Me.mnuEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuiDelete, Me.ToolStripSeparator1, Me.mnuiEdit, Me.cmnuCopy})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(98, 76)
        '
        'mnuiDelete
        '
        Me.mnuiDelete.Name = "mnuiDelete"
        Me.mnuiDelete.Size = New System.Drawing.Size(97, 22)
        Me.mnuiDelete.Text = "削除"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(94, 6)
        '
        'mnuiEdit
        '
        Me.mnuiEdit.Name = "mnuiEdit"
        Me.mnuiEdit.Size = New System.Drawing.Size(97, 22)
        Me.mnuiEdit.Text = "編集"
        '
        'cmnuCopy
        '
        Me.cmnuCopy.Name = "cmnuCopy"
        Me.cmnuCopy.Size = New System.Drawing.Size(97, 22)
        Me.cmnuCopy.Text = "コピー"
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.Location = New System.Drawing.Point(27, 256)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(46, 27)
        Me.btnAdd.TabIndex = 2
        Me.btnAdd.Text = "追加"
        Me.ttSetting.SetToolTip(Me.btnAdd, "拡張子を追加します")
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnReturn
        '
        Me.btnReturn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnReturn.Location = New System.Drawing.Point(97, 256)
        Me.btnReturn.Name = "btnReturn"
        Me.btnReturn.Size = New System.Drawing.Size(46, 27)
        Me.btnReturn.TabIndex = 3
        Me.btnReturn.Text = "復帰"
        Me.ttSetting.SetToolTip(Me.btnReturn, "ExecSが起動したときの状態に戻します")
        Me.btnReturn.UseVisualStyleBackColor = True
        '
        'lblGroupe
        '
        Me.lblGroupe.AutoSize = True
        Me.lblGroupe.Location = New System.Drawing.Point(35, 9)
        Me.lblGroupe.Name = "lblGroupe"
        Me.lblGroupe.Size = New System.Drawing.Size(67, 12)
        Me.lblGroupe.TabIndex = 4
        Me.lblGroupe.Text = "設定グループ"
        '
        'cbGroup
        '
        Me.cbGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGroup.FormattingEnabled = True
        Me.cbGroup.Location = New System.Drawing.Point(108, 4)
        Me.cbGroup.Name = "cbGroup"
        Me.cbGroup.Size = New System.Drawing.Size(170, 20)
        Me.cbGroup.Sorted = True
        Me.cbGroup.TabIndex = 5
        '
        'lvAllSetting
        '
        Me.lvAllSetting.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.c0, Me.c1, Me.c2, Me.c3, Me.c4, Me.c5})
        Me.lvAllSetting.Location = New System.Drawing.Point(10, 9)
        Me.lvAllSetting.Name = "lvAllSetting"
        Me.lvAllSetting.Size = New System.Drawing.Size(17, 11)
        Me.lvAllSetting.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvAllSetting.TabIndex = 6
        Me.lvAllSetting.UseCompatibleStateImageBehavior = False
        Me.lvAllSetting.Visible = False
        '
        'frmSetting
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 292)
        Me.ControlBox = False
        Me.Controls.Add(Me.lvAllSetting)
        Me.Controls.Add(Me.cbGroup)
        Me.Controls.Add(Me.lblGroupe)
        Me.Controls.Add(Me.btnReturn)
        Me.Controls.Add(Me.lvExtSetting)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnOK)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(300, 300)
        Me.Name = "frmSetting"
        Me.Text = "拡張子別設定"
        Me.mnuEdit.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lvExtSetting As System.Windows.Forms.ListView
    Friend WithEvents clmExtention As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmCompleteCondition As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmAppPath As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmCommandString As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmCmdProcess As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents mnuEdit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuiDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuiEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnReturn As System.Windows.Forms.Button
    Friend WithEvents ttSetting As System.Windows.Forms.ToolTip
    Friend WithEvents lblGroupe As System.Windows.Forms.Label
    Friend WithEvents cbGroup As System.Windows.Forms.ComboBox
    Friend WithEvents clmGroupe As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvAllSetting As System.Windows.Forms.ListView
    Friend WithEvents c0 As System.Windows.Forms.ColumnHeader
    Friend WithEvents c1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents c2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents c3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents c4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents c5 As System.Windows.Forms.ColumnHeader
End Class
