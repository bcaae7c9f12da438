<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.FileLabel = New System.Windows.Forms.Label()
        Me.LoadFileBox = New System.Windows.Forms.TextBox()
        Me.OpenButton = New System.Windows.Forms.Button()
        Me.OpenDialog = New System.Windows.Forms.OpenFileDialog()
        Me.MainStatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.CountLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.LayoutGrid = New System.Windows.Forms.DataGridView()
        Me.StartColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LengthColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StartButton = New System.Windows.Forms.Button()
        Me.EndButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.CsvCheck = New System.Windows.Forms.CheckBox()
        Me.SetLoadButton = New System.Windows.Forms.Button()
        Me.SetSaveButton = New System.Windows.Forms.Button()
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.RowSplitLabel = New System.Windows.Forms.Label()
        Me.RowSplitBox = New System.Windows.Forms.NumericUpDown()
        Me.ConditionCheck = New System.Windows.Forms.CheckBox()
        Me.ConditionBox = New System.Windows.Forms.NumericUpDown()
        Me.ConditionPanel = New System.Windows.Forms.Panel()
        Me.ConditionText = New System.Windows.Forms.TextBox()
        Me.ConditionKeyLabel = New System.Windows.Forms.Label()
        Me.ConditionColumnLabel = New System.Windows.Forms.Label()
        Me.MainStatusStrip.SuspendLayout()
        CType(Me.LayoutGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RowSplitBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConditionBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ConditionPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FileLabel
        '
        Me.FileLabel.AutoSize = True
        Me.FileLabel.Location = New System.Drawing.Point(12, 9)
        Me.FileLabel.Name = "Label1"
        Me.FileLabel.Size = New System.Drawing.Size(39, 12)
        Me.FileLabel.TabIndex = 0
        Me.FileLabel.Text = "ファイル"
        '
        'LoadFileBox
        '
        Me.LoadFileBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LoadFileBox.Location = New System.Drawing.Point(57, 6)
        Me.LoadFileBox.Name = "txtLoadFile"
        Me.LoadFileBox.Size = New System.Drawing.Size(221, 19)
        Me.LoadFileBox.TabIndex = 1
        '
        'OpenButton
        '
        Me.OpenButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OpenButton.Location = New System.Drawing.Point(279, 6)
        Me.OpenButton.Name = "btnOpen"
        Me.OpenButton.Size = New System.Drawing.Size(21, 19)
        Me.OpenButton.TabIndex = 2
        Me.OpenButton.Text = "..."
        Me.OpenButton.UseVisualStyleBackColor = True
        '
        'MainStatusStrip
        '
        Me.MainStatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProgressBar, Me.CountLabel})
        Me.MainStatusStrip.Location = New System.Drawing.Point(0, 351)
        Me.MainStatusStrip.Name = "stsMain"
        Me.MainStatusStrip.Size = New System.Drawing.Size(460, 22)
        Me.MainStatusStrip.TabIndex = 3
        Me.MainStatusStrip.Text = "StatusStrip1"
        '
        'ProgressBar
        '
        Me.ProgressBar.Name = "tsProg"
        Me.ProgressBar.Size = New System.Drawing.Size(100, 16)
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        '
        'CountLabel
        '
        Me.CountLabel.Name = "tssLCnt"
        Me.CountLabel.Size = New System.Drawing.Size(0, 17)
        '
        'LayoutGrid
        '
        Me.LayoutGrid.AllowUserToResizeRows = False
        Me.LayoutGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LayoutGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.LayoutGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LayoutGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.StartColumn, Me.LengthColumn})
        Me.LayoutGrid.Location = New System.Drawing.Point(12, 143)
        Me.LayoutGrid.Name = "dgvList"
        Me.LayoutGrid.RowTemplate.Height = 21
        Me.LayoutGrid.Size = New System.Drawing.Size(437, 205)
        Me.LayoutGrid.TabIndex = 4
        '
        'StartColumn
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.StartColumn.DefaultCellStyle = DataGridViewCellStyle6
        Me.StartColumn.HeaderText = "開始位置"
        Me.StartColumn.Name = "dgvColSCol"
        Me.StartColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'LengthColumn
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.LengthColumn.DefaultCellStyle = DataGridViewCellStyle7
        Me.LengthColumn.HeaderText = "出力桁数"
        Me.LengthColumn.Name = "dgvColLen"
        Me.LengthColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'StartButton
        '
        Me.StartButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StartButton.Location = New System.Drawing.Point(306, 6)
        Me.StartButton.Name = "btnStart"
        Me.StartButton.Size = New System.Drawing.Size(70, 19)
        Me.StartButton.TabIndex = 5
        Me.StartButton.Text = "開始"
        Me.StartButton.UseVisualStyleBackColor = True
        '
        'EndButton
        '
        Me.EndButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EndButton.Location = New System.Drawing.Point(379, 6)
        Me.EndButton.Name = "btnEnd"
        Me.EndButton.Size = New System.Drawing.Size(70, 19)
        Me.EndButton.TabIndex = 6
        Me.EndButton.Text = "終了"
        Me.EndButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(306, 6)
        Me.CancelButton.Name = "btnCancel"
        Me.CancelButton.Size = New System.Drawing.Size(142, 19)
        Me.CancelButton.TabIndex = 7
        Me.CancelButton.Text = "キャンセル"
        Me.CancelButton.UseVisualStyleBackColor = True
        Me.CancelButton.Visible = False
        '
        'CsvCheck
        '
        Me.CsvCheck.AutoSize = True
        Me.CsvCheck.Location = New System.Drawing.Point(12, 31)
        Me.CsvCheck.Name = "chkCSV"
        Me.CsvCheck.Size = New System.Drawing.Size(141, 16)
        Me.CsvCheck.TabIndex = 8
        Me.CsvCheck.Text = "出力項目をタブで区切る"
        Me.CsvCheck.UseVisualStyleBackColor = True
        '
        'SetLoadButton
        '
        Me.SetLoadButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SetLoadButton.Location = New System.Drawing.Point(306, 29)
        Me.SetLoadButton.Name = "btnSetLoad"
        Me.SetLoadButton.Size = New System.Drawing.Size(70, 19)
        Me.SetLoadButton.TabIndex = 9
        Me.SetLoadButton.Text = "設定読込"
        Me.SetLoadButton.UseVisualStyleBackColor = True
        '
        'SetSaveButton
        '
        Me.SetSaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SetSaveButton.Location = New System.Drawing.Point(378, 29)
        Me.SetSaveButton.Name = "btnSetSave"
        Me.SetSaveButton.Size = New System.Drawing.Size(70, 19)
        Me.SetSaveButton.TabIndex = 10
        Me.SetSaveButton.Text = "設定保存"
        Me.SetSaveButton.UseVisualStyleBackColor = True
        '
        'RowSplitLabel
        '
        Me.RowSplitLabel.AutoSize = True
        Me.RowSplitLabel.Location = New System.Drawing.Point(118, 59)
        Me.RowSplitLabel.Name = "Label2"
        Me.RowSplitLabel.Size = New System.Drawing.Size(260, 12)
        Me.RowSplitLabel.TabIndex = 11
        Me.RowSplitLabel.Text = "行単位で別ファイルとする(0を指定すると分割しません)"
        '
        'RowSplitBox
        '
        Me.RowSplitBox.Location = New System.Drawing.Point(12, 55)
        Me.RowSplitBox.Maximum = New Decimal(New Integer() {9999999, 0, 0, 0})
        Me.RowSplitBox.Name = "nudRowSplit"
        Me.RowSplitBox.Size = New System.Drawing.Size(102, 19)
        Me.RowSplitBox.TabIndex = 12
        Me.RowSplitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ConditionCheck
        '
        Me.ConditionCheck.AutoSize = True
        Me.ConditionCheck.Location = New System.Drawing.Point(9, 88)
        Me.ConditionCheck.Name = "chkJoken"
        Me.ConditionCheck.Size = New System.Drawing.Size(124, 16)
        Me.ConditionCheck.TabIndex = 13
        Me.ConditionCheck.Text = "出力条件を指定する"
        Me.ConditionCheck.UseVisualStyleBackColor = True
        '
        'ConditionBox
        '
        Me.ConditionBox.Location = New System.Drawing.Point(89, 3)
        Me.ConditionBox.Maximum = New Decimal(New Integer() {9999999, 0, 0, 0})
        Me.ConditionBox.Name = "npdJoken"
        Me.ConditionBox.Size = New System.Drawing.Size(55, 19)
        Me.ConditionBox.TabIndex = 14
        Me.ConditionBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ConditionPanel
        '
        Me.ConditionPanel.Controls.Add(Me.ConditionText)
        Me.ConditionPanel.Controls.Add(Me.ConditionKeyLabel)
        Me.ConditionPanel.Controls.Add(Me.ConditionColumnLabel)
        Me.ConditionPanel.Controls.Add(Me.ConditionBox)
        Me.ConditionPanel.Enabled = False
        Me.ConditionPanel.Location = New System.Drawing.Point(9, 110)
        Me.ConditionPanel.Name = "pnlJoken"
        Me.ConditionPanel.Size = New System.Drawing.Size(440, 27)
        Me.ConditionPanel.TabIndex = 15
        '
        'ConditionText
        '
        Me.ConditionText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConditionText.Location = New System.Drawing.Point(233, 3)
        Me.ConditionText.Name = "txtJoken"
        Me.ConditionText.Size = New System.Drawing.Size(204, 19)
        Me.ConditionText.TabIndex = 17
        '
        'ConditionKeyLabel
        '
        Me.ConditionKeyLabel.AutoSize = True
        Me.ConditionKeyLabel.Location = New System.Drawing.Point(162, 6)
        Me.ConditionKeyLabel.Name = "Label4"
        Me.ConditionKeyLabel.Size = New System.Drawing.Size(65, 12)
        Me.ConditionKeyLabel.TabIndex = 16
        Me.ConditionKeyLabel.Text = "検索文字列"
        '
        'ConditionColumnLabel
        '
        Me.ConditionColumnLabel.AutoSize = True
        Me.ConditionColumnLabel.Location = New System.Drawing.Point(5, 6)
        Me.ConditionColumnLabel.Name = "Label3"
        Me.ConditionColumnLabel.Size = New System.Drawing.Size(80, 12)
        Me.ConditionColumnLabel.TabIndex = 15
        Me.ConditionColumnLabel.Text = "条件項目カラム"
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(460, 373)
        Me.Controls.Add(Me.ConditionPanel)
        Me.Controls.Add(Me.ConditionCheck)
        Me.Controls.Add(Me.RowSplitBox)
        Me.Controls.Add(Me.RowSplitLabel)
        Me.Controls.Add(Me.SetSaveButton)
        Me.Controls.Add(Me.SetLoadButton)
        Me.Controls.Add(Me.CsvCheck)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.EndButton)
        Me.Controls.Add(Me.StartButton)
        Me.Controls.Add(Me.LayoutGrid)
        Me.Controls.Add(Me.MainStatusStrip)
        Me.Controls.Add(Me.OpenButton)
        Me.Controls.Add(Me.LoadFileBox)
        Me.Controls.Add(Me.FileLabel)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TextSelOut"
        Me.MainStatusStrip.ResumeLayout(False)
        Me.MainStatusStrip.PerformLayout()
        CType(Me.LayoutGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RowSplitBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConditionBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ConditionPanel.ResumeLayout(False)
        Me.ConditionPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FileLabel As System.Windows.Forms.Label
    Friend WithEvents LoadFileBox As System.Windows.Forms.TextBox
    Friend WithEvents OpenButton As System.Windows.Forms.Button
    Friend WithEvents OpenDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MainStatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents CountLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents LayoutGrid As System.Windows.Forms.DataGridView
    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents EndButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents ProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents CsvCheck As System.Windows.Forms.CheckBox
    Friend WithEvents SetLoadButton As System.Windows.Forms.Button
    Friend WithEvents SetSaveButton As System.Windows.Forms.Button
    Friend WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents StartColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LengthColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RowSplitLabel As System.Windows.Forms.Label
    Friend WithEvents RowSplitBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents ConditionCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ConditionBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents ConditionPanel As System.Windows.Forms.Panel
    Friend WithEvents ConditionKeyLabel As System.Windows.Forms.Label
    Friend WithEvents ConditionColumnLabel As System.Windows.Forms.Label
    Friend WithEvents ConditionText As System.Windows.Forms.TextBox

End Class
