<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettingEdit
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
        Me.cbComplete = New System.Windows.Forms.ComboBox
        Me.txtAppPath = New System.Windows.Forms.TextBox
        Me.txtCommand = New System.Windows.Forms.TextBox
        Me.lblExtention = New System.Windows.Forms.Label
        Me.lblComplete = New System.Windows.Forms.Label
        Me.lblAppPath = New System.Windows.Forms.Label
        Me.lblCommand = New System.Windows.Forms.Label
        Me.cbCmdProcess = New System.Windows.Forms.ComboBox
        Me.lblCmdProcess = New System.Windows.Forms.Label
        Me.ttSettingEdit = New System.Windows.Forms.ToolTip(Me.components)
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(285, 171)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 28)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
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
        '
        'cbComplete
        '
        Me.cbComplete.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbComplete.FormattingEnabled = True
        Me.cbComplete.Items.AddRange(New Object() {"CPU低負荷", "アプリ終了", "強制終了"})
        Me.cbComplete.Location = New System.Drawing.Point(310, 10)
        Me.cbComplete.Name = "cbComplete"
        Me.cbComplete.Size = New System.Drawing.Size(119, 20)
        Me.cbComplete.TabIndex = 2
        '
        'txtAppPath
        '
        Me.txtAppPath.AllowDrop = True
        Me.txtAppPath.Location = New System.Drawing.Point(77, 38)
        Me.txtAppPath.Multiline = True
        Me.txtAppPath.Name = "txtAppPath"
        Me.txtAppPath.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.txtAppPath.Size = New System.Drawing.Size(352, 37)
        Me.txtAppPath.TabIndex = 3
        Me.ttSettingEdit.SetToolTip(Me.txtAppPath, "アプリファイルのDrag&Dropで設定ができます")
        Me.txtAppPath.WordWrap = False
        '
        'txtCommand
        '
        Me.txtCommand.Location = New System.Drawing.Point(77, 88)
        Me.txtCommand.Multiline = True
        Me.txtCommand.Name = "txtCommand"
        Me.txtCommand.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtCommand.Size = New System.Drawing.Size(352, 38)
        Me.txtCommand.TabIndex = 4
        Me.txtCommand.WordWrap = False
        '
        'lblExtention
        '
        Me.lblExtention.AutoSize = True
        Me.lblExtention.Location = New System.Drawing.Point(75, 15)
        Me.lblExtention.Name = "lblExtention"
        Me.lblExtention.Size = New System.Drawing.Size(41, 12)
        Me.lblExtention.TabIndex = 5
        Me.lblExtention.Text = "拡張子"
        '
        'lblComplete
        '
        Me.lblComplete.AutoSize = True
        Me.lblComplete.Location = New System.Drawing.Point(251, 15)
        Me.lblComplete.Name = "lblComplete"
        Me.lblComplete.Size = New System.Drawing.Size(53, 12)
        Me.lblComplete.TabIndex = 6
        Me.lblComplete.Text = "完了条件"
        '
        'lblAppPath
        '
        Me.lblAppPath.AutoSize = True
        Me.lblAppPath.Location = New System.Drawing.Point(14, 51)
        Me.lblAppPath.Name = "lblAppPath"
        Me.lblAppPath.Size = New System.Drawing.Size(59, 12)
        Me.lblAppPath.TabIndex = 7
        Me.lblAppPath.Text = "アプリのパス"
        '
        'lblCommand
        '
        Me.lblCommand.AutoSize = True
        Me.lblCommand.Location = New System.Drawing.Point(16, 99)
        Me.lblCommand.Name = "lblCommand"
        Me.lblCommand.Size = New System.Drawing.Size(55, 12)
        Me.lblCommand.TabIndex = 8
        Me.lblCommand.Text = "Command"
        '
        'cbCmdProcess
        '
        Me.cbCmdProcess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCmdProcess.FormattingEnabled = True
        Me.cbCmdProcess.Items.AddRange(New Object() {"Commandをそのまま実行", "AppPath+Commandで実行", "CommandをCMD.EXEに渡す"})
        Me.cbCmdProcess.Location = New System.Drawing.Point(77, 139)
        Me.cbCmdProcess.Name = "cbCmdProcess"
        Me.cbCmdProcess.Size = New System.Drawing.Size(352, 20)
        Me.cbCmdProcess.TabIndex = 9
        '
        'lblCmdProcess
        '
        Me.lblCmdProcess.AutoSize = True
        Me.lblCmdProcess.Location = New System.Drawing.Point(8, 136)
        Me.lblCmdProcess.Name = "lblCmdProcess"
        Me.lblCmdProcess.Size = New System.Drawing.Size(65, 24)
        Me.lblCmdProcess.TabIndex = 10
        Me.lblCmdProcess.Text = "Commandの" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "処理方法"
        Me.lblCmdProcess.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmSettingEdit
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(443, 205)
        Me.Controls.Add(Me.lblCmdProcess)
        Me.Controls.Add(Me.cbCmdProcess)
        Me.Controls.Add(Me.lblCommand)
        Me.Controls.Add(Me.lblAppPath)
        Me.Controls.Add(Me.lblComplete)
        Me.Controls.Add(Me.lblExtention)
        Me.Controls.Add(Me.txtCommand)
        Me.Controls.Add(Me.txtAppPath)
        Me.Controls.Add(Me.cbComplete)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettingEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "拡張子設定の編集"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents cbComplete As System.Windows.Forms.ComboBox
    Friend WithEvents txtAppPath As System.Windows.Forms.TextBox
    Friend WithEvents txtCommand As System.Windows.Forms.TextBox
    Friend WithEvents lblExtention As System.Windows.Forms.Label
    Friend WithEvents lblComplete As System.Windows.Forms.Label
    Friend WithEvents lblAppPath As System.Windows.Forms.Label
    Friend WithEvents lblCommand As System.Windows.Forms.Label
    Friend WithEvents cbCmdProcess As System.Windows.Forms.ComboBox
    Friend WithEvents lblCmdProcess As System.Windows.Forms.Label
    Friend WithEvents ttSettingEdit As System.Windows.Forms.ToolTip

End Class
