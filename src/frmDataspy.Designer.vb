<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDataspy
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDataspy))
        Me.DGVContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiExclude = New System.Windows.Forms.ToolStripMenuItem()
        Me.bgwLoad = New System.ComponentModel.BackgroundWorker()
        Me.mstMain = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSchemeShowHide = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiReadme = New System.Windows.Forms.ToolStripMenuItem()
        Me.scMain = New System.Windows.Forms.SplitContainer()
        Me.scSelect = New System.Windows.Forms.SplitContainer()
        Me.gbSchema = New System.Windows.Forms.GroupBox()
        Me.lbSchema = New System.Windows.Forms.ListBox()
        Me.gbTabellen = New System.Windows.Forms.GroupBox()
        Me.lbTable = New System.Windows.Forms.ListBox()
        Me.scContent = New System.Windows.Forms.SplitContainer()
        Me.cbSuche = New System.Windows.Forms.ComboBox()
        Me.btnGo = New System.Windows.Forms.Button()
        Me.DataGroupBox = New System.Windows.Forms.GroupBox()
        Me.dgvContent = New System.Windows.Forms.DataGridView()
        Me.DGVContextMenuStrip.SuspendLayout()
        Me.mstMain.SuspendLayout()
        CType(Me.scMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scMain.Panel1.SuspendLayout()
        Me.scMain.Panel2.SuspendLayout()
        Me.scMain.SuspendLayout()
        CType(Me.scSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scSelect.Panel1.SuspendLayout()
        Me.scSelect.Panel2.SuspendLayout()
        Me.scSelect.SuspendLayout()
        Me.gbSchema.SuspendLayout()
        Me.gbTabellen.SuspendLayout()
        CType(Me.scContent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scContent.Panel1.SuspendLayout()
        Me.scContent.Panel2.SuspendLayout()
        Me.scContent.SuspendLayout()
        Me.DataGroupBox.SuspendLayout()
        CType(Me.dgvContent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGVContextMenuStrip
        '
        Me.DGVContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiExport, Me.tsmiSearch, Me.tsmiExclude})
        Me.DGVContextMenuStrip.Name = "DGVContextMenuStrip"
        Me.DGVContextMenuStrip.Size = New System.Drawing.Size(240, 92)
        '
        'tsmiExport
        '
        Me.tsmiExport.Image = CType(resources.GetObject("tsmiExport.Image"), System.Drawing.Image)
        Me.tsmiExport.Name = "tsmiExport"
        Me.tsmiExport.Size = New System.Drawing.Size(239, 22)
        Me.tsmiExport.Text = "Daten nach Excel"
        Me.tsmiExport.ToolTipText = "Hiermit werden alle Daten der Tabelle in eine Excel Datei übertragen."
        '
        'tsmiSearch
        '
        Me.tsmiSearch.Image = CType(resources.GetObject("tsmiSearch.Image"), System.Drawing.Image)
        Me.tsmiSearch.Name = "tsmiSearch"
        Me.tsmiSearch.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Oemplus), System.Windows.Forms.Keys)
        Me.tsmiSearch.Size = New System.Drawing.Size(239, 22)
        Me.tsmiSearch.Text = "Suche"
        Me.tsmiSearch.Visible = False
        '
        'tsmiExclude
        '
        Me.tsmiExclude.Image = CType(resources.GetObject("tsmiExclude.Image"), System.Drawing.Image)
        Me.tsmiExclude.Name = "tsmiExclude"
        Me.tsmiExclude.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.OemMinus), System.Windows.Forms.Keys)
        Me.tsmiExclude.Size = New System.Drawing.Size(239, 22)
        Me.tsmiExclude.Text = "Ausschließen"
        Me.tsmiExclude.Visible = False
        '
        'mstMain
        '
        Me.mstMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.InfoToolStripMenuItem})
        Me.mstMain.Location = New System.Drawing.Point(0, 0)
        Me.mstMain.Name = "mstMain"
        Me.mstMain.Size = New System.Drawing.Size(1023, 24)
        Me.mstMain.TabIndex = 1
        Me.mstMain.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiOpen, Me.tsmiSchemeShowHide})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.FileToolStripMenuItem.Text = "Datei"
        '
        'tsmiOpen
        '
        Me.tsmiOpen.Image = CType(resources.GetObject("tsmiOpen.Image"), System.Drawing.Image)
        Me.tsmiOpen.Name = "tsmiOpen"
        Me.tsmiOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tsmiOpen.Size = New System.Drawing.Size(206, 22)
        Me.tsmiOpen.Text = "Öffnen"
        '
        'tsmiSchemeShowHide
        '
        Me.tsmiSchemeShowHide.Image = CType(resources.GetObject("tsmiSchemeShowHide.Image"), System.Drawing.Image)
        Me.tsmiSchemeShowHide.Name = "tsmiSchemeShowHide"
        Me.tsmiSchemeShowHide.Size = New System.Drawing.Size(206, 22)
        Me.tsmiSchemeShowHide.Text = "Schema ein-/ausblenden"
        '
        'InfoToolStripMenuItem
        '
        Me.InfoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiReadme})
        Me.InfoToolStripMenuItem.Name = "InfoToolStripMenuItem"
        Me.InfoToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.InfoToolStripMenuItem.Text = "Info"
        '
        'tsmiReadme
        '
        Me.tsmiReadme.Image = CType(resources.GetObject("tsmiReadme.Image"), System.Drawing.Image)
        Me.tsmiReadme.Name = "tsmiReadme"
        Me.tsmiReadme.Size = New System.Drawing.Size(121, 22)
        Me.tsmiReadme.Text = "Liesmich"
        '
        'scMain
        '
        Me.scMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.scMain.Location = New System.Drawing.Point(0, 24)
        Me.scMain.Name = "scMain"
        '
        'scMain.Panel1
        '
        Me.scMain.Panel1.Controls.Add(Me.scSelect)
        '
        'scMain.Panel2
        '
        Me.scMain.Panel2.Controls.Add(Me.scContent)
        Me.scMain.Size = New System.Drawing.Size(1023, 489)
        Me.scMain.SplitterDistance = 176
        Me.scMain.SplitterWidth = 8
        Me.scMain.TabIndex = 2
        '
        'scSelect
        '
        Me.scSelect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scSelect.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.scSelect.Location = New System.Drawing.Point(0, 0)
        Me.scSelect.Name = "scSelect"
        Me.scSelect.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scSelect.Panel1
        '
        Me.scSelect.Panel1.Controls.Add(Me.gbSchema)
        Me.scSelect.Panel1Collapsed = True
        '
        'scSelect.Panel2
        '
        Me.scSelect.Panel2.Controls.Add(Me.gbTabellen)
        Me.scSelect.Size = New System.Drawing.Size(176, 489)
        Me.scSelect.SplitterDistance = 270
        Me.scSelect.SplitterWidth = 8
        Me.scSelect.TabIndex = 2
        '
        'gbSchema
        '
        Me.gbSchema.Controls.Add(Me.lbSchema)
        Me.gbSchema.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbSchema.Location = New System.Drawing.Point(0, 0)
        Me.gbSchema.Name = "gbSchema"
        Me.gbSchema.Size = New System.Drawing.Size(150, 270)
        Me.gbSchema.TabIndex = 2
        Me.gbSchema.TabStop = False
        Me.gbSchema.Text = "Schema"
        '
        'lbSchema
        '
        Me.lbSchema.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbSchema.FormattingEnabled = True
        Me.lbSchema.Location = New System.Drawing.Point(3, 18)
        Me.lbSchema.Name = "lbSchema"
        Me.lbSchema.Size = New System.Drawing.Size(144, 249)
        Me.lbSchema.TabIndex = 1
        '
        'gbTabellen
        '
        Me.gbTabellen.Controls.Add(Me.lbTable)
        Me.gbTabellen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbTabellen.Location = New System.Drawing.Point(0, 0)
        Me.gbTabellen.Name = "gbTabellen"
        Me.gbTabellen.Size = New System.Drawing.Size(176, 489)
        Me.gbTabellen.TabIndex = 1
        Me.gbTabellen.TabStop = False
        Me.gbTabellen.Text = "Tabellen"
        '
        'lbTable
        '
        Me.lbTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbTable.FormattingEnabled = True
        Me.lbTable.Location = New System.Drawing.Point(3, 18)
        Me.lbTable.Name = "lbTable"
        Me.lbTable.Size = New System.Drawing.Size(170, 468)
        Me.lbTable.TabIndex = 0
        '
        'scContent
        '
        Me.scContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scContent.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.scContent.Location = New System.Drawing.Point(0, 0)
        Me.scContent.Name = "scContent"
        Me.scContent.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scContent.Panel1
        '
        Me.scContent.Panel1.Controls.Add(Me.cbSuche)
        Me.scContent.Panel1.Controls.Add(Me.btnGo)
        Me.scContent.Panel1MinSize = 22
        '
        'scContent.Panel2
        '
        Me.scContent.Panel2.Controls.Add(Me.DataGroupBox)
        Me.scContent.Size = New System.Drawing.Size(839, 489)
        Me.scContent.SplitterDistance = 25
        Me.scContent.SplitterWidth = 8
        Me.scContent.TabIndex = 0
        '
        'cbSuche
        '
        Me.cbSuche.BackColor = System.Drawing.Color.AliceBlue
        Me.cbSuche.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbSuche.FormattingEnabled = True
        Me.cbSuche.Location = New System.Drawing.Point(0, 0)
        Me.cbSuche.Name = "cbSuche"
        Me.cbSuche.Size = New System.Drawing.Size(801, 21)
        Me.cbSuche.TabIndex = 1
        '
        'btnGo
        '
        Me.btnGo.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnGo.Location = New System.Drawing.Point(801, 0)
        Me.btnGo.Name = "btnGo"
        Me.btnGo.Size = New System.Drawing.Size(38, 25)
        Me.btnGo.TabIndex = 0
        Me.btnGo.Text = "Go"
        Me.btnGo.UseVisualStyleBackColor = True
        '
        'DataGroupBox
        '
        Me.DataGroupBox.Controls.Add(Me.dgvContent)
        Me.DataGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGroupBox.Location = New System.Drawing.Point(0, 0)
        Me.DataGroupBox.Name = "DataGroupBox"
        Me.DataGroupBox.Size = New System.Drawing.Size(839, 456)
        Me.DataGroupBox.TabIndex = 0
        Me.DataGroupBox.TabStop = False
        Me.DataGroupBox.Text = "Daten"
        '
        'dgvContent
        '
        Me.dgvContent.AllowDrop = True
        Me.dgvContent.AllowUserToAddRows = False
        Me.dgvContent.AllowUserToDeleteRows = False
        Me.dgvContent.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvContent.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvContent.ContextMenuStrip = Me.DGVContextMenuStrip
        Me.dgvContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvContent.Location = New System.Drawing.Point(3, 18)
        Me.dgvContent.Name = "dgvContent"
        Me.dgvContent.ReadOnly = True
        Me.dgvContent.Size = New System.Drawing.Size(833, 435)
        Me.dgvContent.TabIndex = 2
        '
        'frmDataspy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1023, 513)
        Me.Controls.Add(Me.scMain)
        Me.Controls.Add(Me.mstMain)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mstMain
        Me.Name = "frmDataspy"
        Me.Text = "Dataspy"
        Me.DGVContextMenuStrip.ResumeLayout(False)
        Me.mstMain.ResumeLayout(False)
        Me.mstMain.PerformLayout()
        Me.scMain.Panel1.ResumeLayout(False)
        Me.scMain.Panel2.ResumeLayout(False)
        CType(Me.scMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scMain.ResumeLayout(False)
        Me.scSelect.Panel1.ResumeLayout(False)
        Me.scSelect.Panel2.ResumeLayout(False)
        CType(Me.scSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scSelect.ResumeLayout(False)
        Me.gbSchema.ResumeLayout(False)
        Me.gbTabellen.ResumeLayout(False)
        Me.scContent.Panel1.ResumeLayout(False)
        Me.scContent.Panel2.ResumeLayout(False)
        CType(Me.scContent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scContent.ResumeLayout(False)
        Me.DataGroupBox.ResumeLayout(False)
        CType(Me.dgvContent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents DGVContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwLoad As System.ComponentModel.BackgroundWorker
    Friend WithEvents mstMain As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents scMain As System.Windows.Forms.SplitContainer
    Friend WithEvents scSelect As System.Windows.Forms.SplitContainer
    Friend WithEvents gbSchema As System.Windows.Forms.GroupBox
    Friend WithEvents lbSchema As System.Windows.Forms.ListBox
    Friend WithEvents gbTabellen As System.Windows.Forms.GroupBox
    Friend WithEvents lbTable As System.Windows.Forms.ListBox
    Friend WithEvents scContent As System.Windows.Forms.SplitContainer
    Friend WithEvents btnGo As System.Windows.Forms.Button
    Friend WithEvents InfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiReadme As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSchemeShowHide As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents dgvContent As System.Windows.Forms.DataGridView
    Friend WithEvents tsmiExclude As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbSuche As System.Windows.Forms.ComboBox

End Class
