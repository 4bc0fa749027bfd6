<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.msMain = New System.Windows.Forms.MenuStrip()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStatusStripTest = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlSearch = New System.Windows.Forms.Panel()
        Me.lblDistrict = New System.Windows.Forms.Label()
        Me.cboDistricts = New System.Windows.Forms.ComboBox()
        Me.lblBatchFrom = New System.Windows.Forms.Label()
        Me.qtbBatchFrom = New System.Windows.Forms.TextBox()
        Me.lblBatchTo = New System.Windows.Forms.Label()
        Me.qtbBatchTo = New System.Windows.Forms.TextBox()
        Me.btnFind = New System.Windows.Forms.Button()
        Me.tsBatch = New System.Windows.Forms.ToolStrip()
        Me.tsbAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsbAdd9000 = New System.Windows.Forms.ToolStripButton()
        Me.tsbChangeXBatch = New System.Windows.Forms.ToolStripButton()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.tsbReopen = New System.Windows.Forms.ToolStripButton()
        Me.tsbAudit = New System.Windows.Forms.ToolStripButton()
        Me.tsbRelease = New System.Windows.Forms.ToolStripButton()
        Me.tsbRehold = New System.Windows.Forms.ToolStripButton()
        Me.tsbVoid = New System.Windows.Forms.ToolStripButton()
        Me.tsbUnvoid = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveChanges = New System.Windows.Forms.ToolStripButton()
        Me.tsbEnviron = New System.Windows.Forms.ToolStripButton()
        Me.tssBatch1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tssBatch2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsddAttachments = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsmiAttach = New System.Windows.Forms.ToolStripMenuItem()
        Me._BatchBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.qgBatchRecords = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.colDistrict = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBatch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOpened = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colClosed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAudit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPaid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUserId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOverrideDD = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colDateControlled = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCloseDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLastDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStateChanged = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colServerMsg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.msMain.SuspendLayout()
        Me.pnlSearch.SuspendLayout()
        Me.tsBatch.SuspendLayout()
        CType(Me._BatchBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.qgBatchRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'msMain
        '
        Me.msMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelp})
        Me.msMain.Location = New System.Drawing.Point(0, 0)
        Me.msMain.Name = "msMain"
        Me.msMain.Size = New System.Drawing.Size(1000, 24)
        Me.msMain.TabIndex = 0
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAbout, Me.mnuStatusStripTest})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Text = "&Help"
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Text = "&About"
        '
        'mnuStatusStripTest
        '
        Me.mnuStatusStripTest.Name = "mnuStatusStripTest"
        Me.mnuStatusStripTest.Text = "&Status Strip Test"
        '
        'pnlSearch
        '
        Me.pnlSearch.Controls.Add(Me.lblDistrict)
        Me.pnlSearch.Controls.Add(Me.cboDistricts)
        Me.pnlSearch.Controls.Add(Me.lblBatchFrom)
        Me.pnlSearch.Controls.Add(Me.qtbBatchFrom)
        Me.pnlSearch.Controls.Add(Me.lblBatchTo)
        Me.pnlSearch.Controls.Add(Me.qtbBatchTo)
        Me.pnlSearch.Controls.Add(Me.btnFind)
        Me.pnlSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSearch.Location = New System.Drawing.Point(0, 24)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(1000, 36)
        Me.pnlSearch.TabIndex = 1
        '
        'lblDistrict
        '
        Me.lblDistrict.AutoSize = True
        Me.lblDistrict.Location = New System.Drawing.Point(8, 11)
        Me.lblDistrict.Name = "lblDistrict"
        Me.lblDistrict.Text = "District:"
        '
        'cboDistricts
        '
        Me.cboDistricts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDistricts.FormattingEnabled = True
        Me.cboDistricts.Location = New System.Drawing.Point(60, 7)
        Me.cboDistricts.Name = "cboDistricts"
        Me.cboDistricts.Size = New System.Drawing.Size(220, 21)
        Me.cboDistricts.Sorted = True
        Me.cboDistricts.TabIndex = 1
        '
        'lblBatchFrom
        '
        Me.lblBatchFrom.AutoSize = True
        Me.lblBatchFrom.Location = New System.Drawing.Point(295, 11)
        Me.lblBatchFrom.Name = "lblBatchFrom"
        Me.lblBatchFrom.Text = "Batch from:"
        '
        'qtbBatchFrom
        '
        Me.qtbBatchFrom.Location = New System.Drawing.Point(365, 7)
        Me.qtbBatchFrom.MaxLength = 4
        Me.qtbBatchFrom.Name = "qtbBatchFrom"
        Me.qtbBatchFrom.Size = New System.Drawing.Size(50, 20)
        Me.qtbBatchFrom.TabIndex = 2
        '
        'lblBatchTo
        '
        Me.lblBatchTo.AutoSize = True
        Me.lblBatchTo.Location = New System.Drawing.Point(425, 11)
        Me.lblBatchTo.Name = "lblBatchTo"
        Me.lblBatchTo.Text = "to:"
        '
        'qtbBatchTo
        '
        Me.qtbBatchTo.Location = New System.Drawing.Point(450, 7)
        Me.qtbBatchTo.MaxLength = 4
        Me.qtbBatchTo.Name = "qtbBatchTo"
        Me.qtbBatchTo.Size = New System.Drawing.Size(50, 20)
        Me.qtbBatchTo.TabIndex = 3
        '
        'btnFind
        '
        Me.btnFind.Location = New System.Drawing.Point(515, 5)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(75, 24)
        Me.btnFind.TabIndex = 4
        Me.btnFind.Text = "&Find"
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'tsBatch
        Me.tsBatch.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAdd, Me.tsbAdd9000, Me.tsbChangeXBatch, Me.tssBatch1, Me.tsbClose, Me.tsbReopen, Me.tsbAudit, Me.tsbRelease, Me.tsbRehold, Me.tsbVoid, Me.tsbUnvoid, Me.tssBatch2, Me.tsbSaveChanges, Me.tsbEnviron, Me.tsddAttachments})
        Me.tsBatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsBatch.Location = New System.Drawing.Point(0, 60)
        Me.tsBatch.Name = "tsBatch"
        Me.tsBatch.Size = New System.Drawing.Size(1000, 25)
        Me.tsBatch.TabIndex = 2
        '
        'tsbAdd
        '
        Me.tsbAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbAdd.Name = "tsbAdd"
        Me.tsbAdd.Text = "Add"
        Me.tsbAdd.ToolTipText = "Add a batch in your range"
        '
        'tsbAdd9000
        '
        Me.tsbAdd9000.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbAdd9000.Name = "tsbAdd9000"
        Me.tsbAdd9000.Text = "Add 9000"
        Me.tsbAdd9000.ToolTipText = "Add a batch in 9000-9999"
        '
        'tsbChangeXBatch
        '
        Me.tsbChangeXBatch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbChangeXBatch.Name = "tsbChangeXBatch"
        Me.tsbChangeXBatch.Text = "Change X Batch"
        Me.tsbChangeXBatch.ToolTipText = "Change the due-date limits of the selected X batch"
        '
        'tsbClose
        '
        Me.tsbClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Text = "Close"
        Me.tsbClose.ToolTipText = "Close the selected batches"
        '
        'tsbReopen
        '
        Me.tsbReopen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbReopen.Name = "tsbReopen"
        Me.tsbReopen.Text = "Reopen"
        Me.tsbReopen.ToolTipText = "Reopen the selected batches"
        '
        'tsbAudit
        '
        Me.tsbAudit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbAudit.Name = "tsbAudit"
        Me.tsbAudit.Text = "Release for Audit"
        Me.tsbAudit.ToolTipText = "Release the selected batches for audit"
        '
        'tsbRelease
        '
        Me.tsbRelease.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbRelease.Name = "tsbRelease"
        Me.tsbRelease.Text = "Release for Payment"
        Me.tsbRelease.ToolTipText = "Release the selected batches for payment"
        '
        'tsbRehold
        '
        Me.tsbRehold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbRehold.Name = "tsbRehold"
        Me.tsbRehold.Text = "Re-hold"
        Me.tsbRehold.ToolTipText = "Re-hold the selected batches released for payment"
        '
        'tsbVoid
        '
        Me.tsbVoid.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbVoid.Name = "tsbVoid"
        Me.tsbVoid.Text = "Void"
        Me.tsbVoid.ToolTipText = "Void the selected batches"
        '
        'tsbUnvoid
        '
        Me.tsbUnvoid.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbUnvoid.Name = "tsbUnvoid"
        Me.tsbUnvoid.Text = "Unvoid"
        Me.tsbUnvoid.ToolTipText = "Unvoid the selected batches"
        '
        'tsbSaveChanges
        '
        Me.tsbSaveChanges.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbSaveChanges.Name = "tsbSaveChanges"
        Me.tsbSaveChanges.Text = "Save Changes"
        Me.tsbSaveChanges.ToolTipText = "Save the descriptions and override DD flags edited in the grid"
        '
        'tsbEnviron
        '
        Me.tsbEnviron.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbEnviron.Name = "tsbEnviron"
        Me.tsbEnviron.Text = "Batch Environment"
        Me.tsbEnviron.ToolTipText = "Set up batching for a district"
        '
        'tssBatch1
        '
        Me.tssBatch1.Name = "tssBatch1"
        '
        'tssBatch2
        '
        Me.tssBatch2.Name = "tssBatch2"
        '
        'tsddAttachments
        '
        Me.tsddAttachments.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsddAttachments.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAttach})
        Me.tsddAttachments.Name = "tsddAttachments"
        Me.tsddAttachments.Text = "Attachments"
        Me.tsddAttachments.ToolTipText = "Documents attached to the selected batch"
        '
        'tsmiAttach
        '
        Me.tsmiAttach.Name = "tsmiAttach"
        Me.tsmiAttach.Text = "Attach..."
        '
        'qgBatchRecords
        '
        Me.qgBatchRecords.AllowAddNew = False
        Me.qgBatchRecords.AllowUserToAddRows = False
        Me.qgBatchRecords.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgBatchRecords.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.qgBatchRecords.AutoGenerateColumns = False
        DataGridViewCellStyle2.Format = "MM/dd/yyyy"
        Me.qgBatchRecords.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgBatchRecords.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDistrict, Me.colBatch, Me.colStatus, Me.colType, Me.colDesc, Me.colOpened, Me.colClosed, Me.colAudit, Me.colPmt, Me.colPaid, Me.colUserId, Me.colOverrideDD, Me.colDateControlled, Me.colCloseDate, Me.colLastDate, Me.colTime, Me.colStateChanged, Me.colServerMsg})
        Me.qgBatchRecords.Dock = System.Windows.Forms.DockStyle.Fill
        Me.qgBatchRecords.Editable = True
        Me.qgBatchRecords.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystrokeOrF2
        Me.qgBatchRecords.Location = New System.Drawing.Point(0, 85)
        Me.qgBatchRecords.MultiSelect = True
        Me.qgBatchRecords.Name = "qgBatchRecords"
        Me.qgBatchRecords.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.qgBatchRecords.Size = New System.Drawing.Size(1000, 415)
        Me.qgBatchRecords.TabIndex = 3
        '
        'colDistrict
        '
        Me.colDistrict.DataPropertyName = "colDistrict"
        Me.colDistrict.HeaderText = "District"
        Me.colDistrict.Name = "colDistrict"
        Me.colDistrict.ReadOnly = True
        Me.colDistrict.Width = 55
        '
        'colBatch
        '
        Me.colBatch.DataPropertyName = "colBatch"
        Me.colBatch.HeaderText = "Batch"
        Me.colBatch.Name = "colBatch"
        Me.colBatch.ReadOnly = True
        Me.colBatch.Width = 50
        '
        'colStatus
        '
        Me.colStatus.DataPropertyName = "colStatus"
        Me.colStatus.HeaderText = "Status"
        Me.colStatus.Name = "colStatus"
        Me.colStatus.ReadOnly = True
        Me.colStatus.Width = 115
        '
        'colType
        '
        Me.colType.DataPropertyName = "colType"
        Me.colType.HeaderText = "Type"
        Me.colType.Name = "colType"
        Me.colType.ReadOnly = True
        Me.colType.Width = 95
        '
        'colDesc
        '
        Me.colDesc.DataPropertyName = "colDesc"
        Me.colDesc.HeaderText = "Description"
        Me.colDesc.MaxInputLength = 30
        Me.colDesc.Name = "colDesc"
        Me.colDesc.Width = 200
        '
        'colOpened
        '
        Me.colOpened.DataPropertyName = "colOpened"
        Me.colOpened.DefaultCellStyle = DataGridViewCellStyle2
        Me.colOpened.HeaderText = "Opened"
        Me.colOpened.Name = "colOpened"
        Me.colOpened.ReadOnly = True
        Me.colOpened.Width = 75
        '
        'colClosed
        '
        Me.colClosed.DataPropertyName = "colClosed"
        Me.colClosed.DefaultCellStyle = DataGridViewCellStyle2
        Me.colClosed.HeaderText = "Closed"
        Me.colClosed.Name = "colClosed"
        Me.colClosed.ReadOnly = True
        Me.colClosed.Width = 75
        '
        'colAudit
        '
        Me.colAudit.DataPropertyName = "colAudit"
        Me.colAudit.DefaultCellStyle = DataGridViewCellStyle2
        Me.colAudit.HeaderText = "Held for Audit"
        Me.colAudit.Name = "colAudit"
        Me.colAudit.ReadOnly = True
        Me.colAudit.Width = 75
        '
        'colPmt
        '
        Me.colPmt.DataPropertyName = "colPmt"
        Me.colPmt.DefaultCellStyle = DataGridViewCellStyle2
        Me.colPmt.HeaderText = "Rel for Payment"
        Me.colPmt.Name = "colPmt"
        Me.colPmt.ReadOnly = True
        Me.colPmt.Width = 75
        '
        'colPaid
        '
        Me.colPaid.DataPropertyName = "colPaid"
        Me.colPaid.DefaultCellStyle = DataGridViewCellStyle2
        Me.colPaid.HeaderText = "Paid"
        Me.colPaid.Name = "colPaid"
        Me.colPaid.ReadOnly = True
        Me.colPaid.Width = 75
        '
        'colUserId
        '
        Me.colUserId.DataPropertyName = "colUserId"
        Me.colUserId.HeaderText = "User"
        Me.colUserId.Name = "colUserId"
        Me.colUserId.ReadOnly = True
        Me.colUserId.Width = 45
        '
        'colOverrideDD
        '
        Me.colOverrideDD.DataPropertyName = "colOverrideDD"
        Me.colOverrideDD.FalseValue = "N"
        Me.colOverrideDD.HeaderText = "Override DD"
        Me.colOverrideDD.Name = "colOverrideDD"
        Me.colOverrideDD.TrueValue = "Y"
        Me.colOverrideDD.Width = 60
        '
        'colDateControlled
        '
        Me.colDateControlled.DataPropertyName = "colDateControlled"
        Me.colDateControlled.HeaderText = "Date Controlled"
        Me.colDateControlled.Name = "colDateControlled"
        Me.colDateControlled.ReadOnly = True
        Me.colDateControlled.Width = 60
        '
        'colCloseDate
        '
        Me.colCloseDate.DataPropertyName = "colCloseDate"
        Me.colCloseDate.DefaultCellStyle = DataGridViewCellStyle2
        Me.colCloseDate.HeaderText = "Due Date Lock"
        Me.colCloseDate.Name = "colCloseDate"
        Me.colCloseDate.ReadOnly = True
        Me.colCloseDate.Width = 75
        '
        'colLastDate
        '
        Me.colLastDate.DataPropertyName = "colLastDate"
        Me.colLastDate.DefaultCellStyle = DataGridViewCellStyle2
        Me.colLastDate.HeaderText = "Due Date Last"
        Me.colLastDate.Name = "colLastDate"
        Me.colLastDate.ReadOnly = True
        Me.colLastDate.Width = 75
        '
        'colTime
        '
        Me.colTime.DataPropertyName = "colTime"
        Me.colTime.HeaderText = "Time"
        Me.colTime.Name = "colTime"
        Me.colTime.ReadOnly = True
        Me.colTime.Width = 60
        '
        'colStateChanged
        '
        Me.colStateChanged.DataPropertyName = "colStateChanged"
        Me.colStateChanged.HeaderText = "Result"
        Me.colStateChanged.Name = "colStateChanged"
        Me.colStateChanged.ReadOnly = True
        Me.colStateChanged.Width = 90
        '
        'colServerMsg
        '
        Me.colServerMsg.DataPropertyName = "colServerMsg"
        Me.colServerMsg.HeaderText = "Server Message"
        Me.colServerMsg.Name = "colServerMsg"
        Me.colServerMsg.ReadOnly = True
        Me.colServerMsg.Width = 300
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 560)
        Me.Controls.Add(Me.qgBatchRecords)
        Me.Controls.Add(Me.tsBatch)
        Me.Controls.Add(Me.pnlSearch)
        Me.Controls.Add(Me.msMain)
        Me.MainMenuStrip = Me.msMain
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmMain"
        Me.msMain.ResumeLayout(False)
        Me.msMain.PerformLayout()
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlSearch.PerformLayout()
        Me.tsBatch.ResumeLayout(False)
        Me.tsBatch.PerformLayout()
        CType(Me._BatchBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.qgBatchRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents msMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStatusStripTest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlSearch As System.Windows.Forms.Panel
    Friend WithEvents lblDistrict As System.Windows.Forms.Label
    Friend WithEvents cboDistricts As System.Windows.Forms.ComboBox
    Friend WithEvents lblBatchFrom As System.Windows.Forms.Label
    Friend WithEvents qtbBatchFrom As System.Windows.Forms.TextBox
    Friend WithEvents lblBatchTo As System.Windows.Forms.Label
    Friend WithEvents qtbBatchTo As System.Windows.Forms.TextBox
    Friend WithEvents btnFind As System.Windows.Forms.Button
    Friend WithEvents tsBatch As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAdd9000 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbChangeXBatch As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbReopen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAudit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbRelease As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbRehold As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbVoid As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbUnvoid As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSaveChanges As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEnviron As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssBatch1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tssBatch2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsddAttachments As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmiAttach As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _BatchBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents qgBatchRecords As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents colDistrict As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBatch As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOpened As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colClosed As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAudit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPaid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUserId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOverrideDD As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colDateControlled As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCloseDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLastDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStateChanged As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colServerMsg As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
