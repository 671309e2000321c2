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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.statusMain = New System.Windows.Forms.StatusStrip
        Me.statusLab = New System.Windows.Forms.ToolStripStatusLabel
        Me.statusProgress = New System.Windows.Forms.ToolStripProgressBar
        Me.dgvADList = New System.Windows.Forms.DataGridView
        Me.menuMain = New System.Windows.Forms.MenuStrip
        Me.menuMainFile = New System.Windows.Forms.ToolStripMenuItem
        Me.menuMainFileExit = New System.Windows.Forms.ToolStripMenuItem
        Me.menuMainEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.menuMainEditADConnect = New System.Windows.Forms.ToolStripMenuItem
        Me.menuMainEditSaveAsCsv = New System.Windows.Forms.ToolStripMenuItem
        Me.menuMainHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.menuMainHelpVersion = New System.Windows.Forms.ToolStripMenuItem
        Me.toolMain = New System.Windows.Forms.ToolStrip
        Me.toolADConnect = New System.Windows.Forms.ToolStripButton
        Me.toolSaveAsCsv = New System.Windows.Forms.ToolStripButton
        Me.sfdCsvFile = New System.Windows.Forms.SaveFileDialog
        Me.ToolStripContainer1.BottomToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.statusMain.SuspendLayout()
        CType(Me.dgvADList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.menuMain.SuspendLayout()
        Me.toolMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.BottomToolStripPanel
        '
        Me.ToolStripContainer1.BottomToolStripPanel.Controls.Add(Me.statusMain)
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.dgvADList)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(622, 339)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(622, 410)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.menuMain)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.toolMain)
        '
        'statusMain
        '
        Me.statusMain.Dock = System.Windows.Forms.DockStyle.None
        Me.statusMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.statusLab, Me.statusProgress})
        Me.statusMain.Location = New System.Drawing.Point(0, 0)
        Me.statusMain.Name = "statusMain"
        Me.statusMain.Size = New System.Drawing.Size(622, 22)
        Me.statusMain.TabIndex = 0
        '
        'statusLab
        '
        Me.statusLab.Name = "statusLab"
        Me.statusLab.Size = New System.Drawing.Size(198, 17)
        Me.statusLab.Text = "Copyright 2009 Sample Works"
        '
        'statusProgress
        '
        Me.statusProgress.Name = "statusProgress"
        Me.statusProgress.Size = New System.Drawing.Size(100, 16)
        Me.statusProgress.Visible = False
        '
        'dgvADList
        '
        Me.dgvADList.AllowUserToAddRows = False
        Me.dgvADList.AllowUserToDeleteRows = False
        Me.dgvADList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvADList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvADList.Location = New System.Drawing.Point(0, 0)
        Me.dgvADList.Name = "dgvADList"
        Me.dgvADList.RowTemplate.Height = 21
        Me.dgvADList.Size = New System.Drawing.Size(622, 339)
        Me.dgvADList.TabIndex = 0
        '
        'menuMain
        '
        Me.menuMain.Dock = System.Windows.Forms.DockStyle.None
        Me.menuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuMainFile, Me.menuMainEdit, Me.menuMainHelp})
        Me.menuMain.Location = New System.Drawing.Point(0, 0)
        Me.menuMain.Name = "menuMain"
        Me.menuMain.Size = New System.Drawing.Size(622, 24)
        Me.menuMain.TabIndex = 0
        Me.menuMain.Text = "MenuStrip1"
        '
        'menuMainFile
        '
        Me.menuMainFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuMainFileExit})
        Me.menuMainFile.Name = "menuMainFile"
        Me.menuMainFile.Size = New System.Drawing.Size(66, 20)
        Me.menuMainFile.Text = "ファイル(&F)"
        '
        'menuMainFileExit
        '
        Me.menuMainFileExit.Image = My.Resources.Resources.close
        Me.menuMainFileExit.Name = "menuMainFileExit"
        Me.menuMainFileExit.Size = New System.Drawing.Size(109, 22)
        Me.menuMainFileExit.Text = "終了(&X)"
        '
        'menuMainEdit
        '
        Me.menuMainEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuMainEditADConnect, Me.menuMainEditSaveAsCsv})
        Me.menuMainEdit.Name = "menuMainEdit"
        Me.menuMainEdit.Size = New System.Drawing.Size(56, 20)
        Me.menuMainEdit.Text = "編集(&E)"
        '
        'menuMainEditADConnect
        '
        Me.menuMainEditADConnect.Image = My.Resources.Resources.db_connect
        Me.menuMainEditADConnect.Name = "menuMainEditADConnect"
        Me.menuMainEditADConnect.Size = New System.Drawing.Size(181, 22)
        Me.menuMainEditADConnect.Text = "ADからデータを取得(&A)"
        '
        'menuMainEditSaveAsCsv
        '
        Me.menuMainEditSaveAsCsv.Image = My.Resources.Resources.save
        Me.menuMainEditSaveAsCsv.Name = "menuMainEditSaveAsCsv"
        Me.menuMainEditSaveAsCsv.Size = New System.Drawing.Size(181, 22)
        Me.menuMainEditSaveAsCsv.Text = "CSVファイルに保存(&S)"
        '
        'menuMainHelp
        '
        Me.menuMainHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuMainHelpVersion})
        Me.menuMainHelp.Name = "menuMainHelp"
        Me.menuMainHelp.Size = New System.Drawing.Size(62, 20)
        Me.menuMainHelp.Text = "ヘルプ(&H)"
        '
        'menuMainHelpVersion
        '
        Me.menuMainHelpVersion.Image = My.Resources.Resources.notice
        Me.menuMainHelpVersion.Name = "menuMainHelpVersion"
        Me.menuMainHelpVersion.Size = New System.Drawing.Size(155, 22)
        Me.menuMainHelpVersion.Text = "バージョン情報(&V)"
        '
        'toolMain
        '
        Me.toolMain.Dock = System.Windows.Forms.DockStyle.None
        Me.toolMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolADConnect, Me.toolSaveAsCsv})
        Me.toolMain.Location = New System.Drawing.Point(3, 24)
        Me.toolMain.Name = "toolMain"
        Me.toolMain.Size = New System.Drawing.Size(58, 25)
        Me.toolMain.TabIndex = 1
        '
        'toolADConnect
        '
        Me.toolADConnect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolADConnect.Image = My.Resources.Resources.db_connect
        Me.toolADConnect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolADConnect.Name = "toolADConnect"
        Me.toolADConnect.Size = New System.Drawing.Size(23, 22)
        Me.toolADConnect.Text = "ActiveDirectoryに接続し、データを取得する。"
        '
        'toolSaveAsCsv
        '
        Me.toolSaveAsCsv.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolSaveAsCsv.Image = My.Resources.Resources.save
        Me.toolSaveAsCsv.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolSaveAsCsv.Name = "toolSaveAsCsv"
        Me.toolSaveAsCsv.Size = New System.Drawing.Size(23, 22)
        Me.toolSaveAsCsv.Text = "CSVデータとして保存する。"
        '
        'sfdCsvFile
        '
        Me.sfdCsvFile.DefaultExt = "csv"
        Me.sfdCsvFile.FileName = "adlist.csv"
        Me.sfdCsvFile.Filter = "csv形式ファイル （*.csv）|*.csv"
        Me.sfdCsvFile.Title = strMsgTitle
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(622, 410)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.menuMain
        Me.Name = "frmMain"
        Me.Text = "ADUserListMaker"
        Me.ToolStripContainer1.BottomToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.BottomToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.statusMain.ResumeLayout(False)
        Me.statusMain.PerformLayout()
        CType(Me.dgvADList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.menuMain.ResumeLayout(False)
        Me.menuMain.PerformLayout()
        Me.toolMain.ResumeLayout(False)
        Me.toolMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents dgvADList As System.Windows.Forms.DataGridView
    Friend WithEvents statusMain As System.Windows.Forms.StatusStrip
    Friend WithEvents menuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents menuMainFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuMainFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolMain As System.Windows.Forms.ToolStrip
    Friend WithEvents toolADConnect As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolSaveAsCsv As System.Windows.Forms.ToolStripButton
    Friend WithEvents statusLab As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents statusProgress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents sfdCsvFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents menuMainHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuMainHelpVersion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuMainEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuMainEditADConnect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuMainEditSaveAsCsv As System.Windows.Forms.ToolStripMenuItem

End Class
