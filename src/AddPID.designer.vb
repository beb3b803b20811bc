<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddPID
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.lblCondition = New System.Windows.Forms.Label
        Me.lblCompleteCondition = New System.Windows.Forms.Label
        Me.lblCommand = New System.Windows.Forms.Label
        Me.lblPath = New System.Windows.Forms.Label
        Me.cmbCompleteCondition = New System.Windows.Forms.ComboBox
        Me.cmbExecCondition = New System.Windows.Forms.ComboBox
        Me.txtCommand = New System.Windows.Forms.TextBox
        Me.txtPath = New System.Windows.Forms.TextBox
        Me.cbCmdProcess = New System.Windows.Forms.ComboBox
        Me.lblCmdProcess = New System.Windows.Forms.Label
        Me.txtAppPath = New System.Windows.Forms.TextBox
        Me.lblAppPath = New System.Windows.Forms.Label
        Me.ttItemedit = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(290, 211)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        Me.ttItemedit.SetToolTip(Me.OK_Button, "編集内容をリストに反映して戻ります")
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "キャンセル"
        Me.ttItemedit.SetToolTip(Me.Cancel_Button, "編集内容を破棄して戻ります")
        '
        'lblCondition
        '
        Me.lblCondition.AutoSize = True
        Me.lblCondition.Location = New System.Drawing.Point(24, 11)
        Me.lblCondition.Name = "lblCondition"
        Me.lblCondition.Size = New System.Drawing.Size(53, 12)
        Me.lblCondition.TabIndex = 3
        Me.lblCondition.Text = "実行状態"
        '
        'lblCompleteCondition
        '
        Me.lblCompleteCondition.AutoSize = True
        Me.lblCompleteCondition.Location = New System.Drawing.Point(254, 11)
        Me.lblCompleteCondition.Name = "lblCompleteCondition"
        Me.lblCompleteCondition.Size = New System.Drawing.Size(53, 12)
        Me.lblCompleteCondition.TabIndex = 4
        Me.lblCompleteCondition.Text = "完了条件"
        '
        'lblCommand
        '
        Me.lblCommand.AutoSize = True
        Me.lblCommand.Location = New System.Drawing.Point(22, 49)
        Me.lblCommand.Name = "lblCommand"
        Me.lblCommand.Size = New System.Drawing.Size(55, 12)
        Me.lblCommand.TabIndex = 5
        Me.lblCommand.Text = "Command"
        '
        'lblPath
        '
        Me.lblPath.AutoSize = True
        Me.lblPath.Location = New System.Drawing.Point(49, 94)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(28, 12)
        Me.lblPath.TabIndex = 6
        Me.lblPath.Text = "Path"
        '
        'cmbCompleteCondition
        '
        Me.cmbCompleteCondition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCompleteCondition.FormattingEnabled = True
        Me.cmbCompleteCondition.Items.AddRange(New Object() {"CPU低負荷", "アプリ終了", "強制終了"})
        Me.cmbCompleteCondition.Location = New System.Drawing.Point(313, 7)
        Me.cmbCompleteCondition.Name = "cmbCompleteCondition"
        Me.cmbCompleteCondition.Size = New System.Drawing.Size(120, 20)
        Me.cmbCompleteCondition.TabIndex = 7
        '
        'cmbExecCondition
        '
        Me.cmbExecCondition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExecCondition.FormattingEnabled = True
        Me.cmbExecCondition.Items.AddRange(New Object() {"実行待ち", "完了"})
        Me.cmbExecCondition.Location = New System.Drawing.Point(83, 7)
        Me.cmbExecCondition.Name = "cmbExecCondition"
        Me.cmbExecCondition.Size = New System.Drawing.Size(119, 20)
        Me.cmbExecCondition.TabIndex = 8
        '
        'txtCommand
        '
        Me.txtCommand.Location = New System.Drawing.Point(83, 35)
        Me.txtCommand.Multiline = True
        Me.txtCommand.Name = "txtCommand"
        Me.txtCommand.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtCommand.Size = New System.Drawing.Size(350, 39)
        Me.txtCommand.TabIndex = 9
        Me.txtCommand.WordWrap = False
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(83, 82)
        Me.txtPath.Multiline = True
        Me.txtPath.Name = "txtPath"
        Me.txtPath.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.txtPath.Size = New System.Drawing.Size(350, 39)
        Me.txtPath.TabIndex = 10
        Me.txtPath.WordWrap = False
        '
        'cbCmdProcess
        '
        Me.cbCmdProcess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCmdProcess.FormattingEnabled = True
        Me.cbCmdProcess.Items.AddRange(New Object() {"プロセスIDとして処理する"})
        Me.cbCmdProcess.Location = New System.Drawing.Point(83, 179)
        Me.cbCmdProcess.Name = "cbCmdProcess"
        Me.cbCmdProcess.Size = New System.Drawing.Size(350, 20)
        Me.cbCmdProcess.TabIndex = 12
        '
        'lblCmdProcess
        '
        Me.lblCmdProcess.AutoSize = True
        Me.lblCmdProcess.Location = New System.Drawing.Point(12, 175)
        Me.lblCmdProcess.Name = "lblCmdProcess"
        Me.lblCmdProcess.Size = New System.Drawing.Size(65, 24)
        Me.lblCmdProcess.TabIndex = 13
        Me.lblCmdProcess.Text = "Commandの" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "処理方法"
        Me.lblCmdProcess.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAppPath
        '
        Me.txtAppPath.Location = New System.Drawing.Point(83, 130)
        Me.txtAppPath.Multiline = True
        Me.txtAppPath.Name = "txtAppPath"
        Me.txtAppPath.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.txtAppPath.Size = New System.Drawing.Size(350, 39)
        Me.txtAppPath.TabIndex = 14
        Me.txtAppPath.WordWrap = False
        '
        'lblAppPath
        '
        Me.lblAppPath.AutoSize = True
        Me.lblAppPath.Location = New System.Drawing.Point(29, 141)
        Me.lblAppPath.Name = "lblAppPath"
        Me.lblAppPath.Size = New System.Drawing.Size(48, 12)
        Me.lblAppPath.TabIndex = 15
        Me.lblAppPath.Text = "AppPath"
        Me.lblAppPath.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AddPID
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(448, 244)
        Me.Controls.Add(Me.lblAppPath)
        Me.Controls.Add(Me.txtAppPath)
        Me.Controls.Add(Me.lblCmdProcess)
        Me.Controls.Add(Me.cbCmdProcess)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.txtCommand)
        Me.Controls.Add(Me.cmbExecCondition)
        Me.Controls.Add(Me.cmbCompleteCondition)
        Me.Controls.Add(Me.lblPath)
        Me.Controls.Add(Me.lblCommand)
        Me.Controls.Add(Me.lblCompleteCondition)
        Me.Controls.Add(Me.lblCondition)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddPID"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "プロセスIDの追加"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents lblCondition As System.Windows.Forms.Label
    Friend WithEvents lblCompleteCondition As System.Windows.Forms.Label
    Friend WithEvents lblCommand As System.Windows.Forms.Label
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents cmbCompleteCondition As System.Windows.Forms.ComboBox
    Friend WithEvents cmbExecCondition As System.Windows.Forms.ComboBox
    Friend WithEvents txtCommand As System.Windows.Forms.TextBox
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents cbCmdProcess As System.Windows.Forms.ComboBox
    Friend WithEvents lblCmdProcess As System.Windows.Forms.Label
    Friend WithEvents txtAppPath As System.Windows.Forms.TextBox
    Friend WithEvents lblAppPath As System.Windows.Forms.Label
    Friend WithEvents ttItemedit As System.Windows.Forms.ToolTip
End Class
