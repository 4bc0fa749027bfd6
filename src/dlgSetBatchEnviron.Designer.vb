<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgSetBatchEnviron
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgSetBatchEnviron))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbReturn = New System.Windows.Forms.ToolStripButton()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.tsbCancel = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.cboDistricts = New System.Windows.Forms.ComboBox()
        Me._DistrictBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.qgDistrictRecords = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.colDistrict = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEnableBatch = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colAllowRev = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colUpdateTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStatusCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBatchChanged = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.qcbAllDistricts = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.ToolStrip1.SuspendLayout()
        CType(Me._DistrictBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.qgDistrictRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbReturn, Me.tsbSave, Me.tsbCancel, Me.tsbPrintScreen})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(633, 25)
        Me.ToolStrip1.TabIndex = 27
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbReturn
        '
        Me.tsbReturn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbReturn.Image = CType(resources.GetObject("tsbReturn.Image"), System.Drawing.Image)
        Me.tsbReturn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbReturn.Name = "tsbReturn"
        Me.tsbReturn.Size = New System.Drawing.Size(23, 22)
        Me.tsbReturn.Text = "ToolStripButton1"
        '
        'tsbSave
        '
        Me.tsbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSave.Image = CType(resources.GetObject("tsbSave.Image"), System.Drawing.Image)
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(23, 22)
        Me.tsbSave.Text = "ToolStripButton1"
        '
        'tsbCancel
        '
        Me.tsbCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCancel.Image = CType(resources.GetObject("tsbCancel.Image"), System.Drawing.Image)
        Me.tsbCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCancel.Name = "tsbCancel"
        Me.tsbCancel.Size = New System.Drawing.Size(23, 22)
        Me.tsbCancel.Text = "ToolStripButton1"
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.Image = CType(resources.GetObject("tsbPrintScreen.Image"), System.Drawing.Image)
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Size = New System.Drawing.Size(23, 22)
        Me.tsbPrintScreen.Text = "ToolStripButton1"
        '
        'cboDistricts
        '
        Me.cboDistricts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDistricts.FormattingEnabled = True
        Me.cboDistricts.Items.AddRange(New Object() {"80"})
        Me.cboDistricts.Location = New System.Drawing.Point(139, 27)
        Me.cboDistricts.Name = "cboDistricts"
        Me.cboDistricts.Size = New System.Drawing.Size(267, 21)
        Me.cboDistricts.Sorted = True
        Me.cboDistricts.TabIndex = 21
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.qgDistrictRecords)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(633, 302)
        Me.Panel1.TabIndex = 31
        '
        'qgDistrictRecords
        '
        Me.qgDistrictRecords.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.qgDistrictRecords.AllowAddNew = False
        Me.qgDistrictRecords.AllowUserToAddRows = False
        Me.qgDistrictRecords.AllowUserToDeleteRows = False
        Me.qgDistrictRecords.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgDistrictRecords.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.qgDistrictRecords.ChangeCellOnRightClick = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgDistrictRecords.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.qgDistrictRecords.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgDistrictRecords.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDistrict, Me.colStatus, Me.colEnableBatch, Me.colAllowRev, Me.colUpdateTime, Me.colStatusCode, Me.colBatchChanged})
        Me.qgDistrictRecords.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.NonSpecific
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgDistrictRecords.DefaultCellStyle = DataGridViewCellStyle3
        Me.qgDistrictRecords.Dock = System.Windows.Forms.DockStyle.Fill
        Me.qgDistrictRecords.Editable = False
        Me.qgDistrictRecords.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.qgDistrictRecords.FileSaveLocation = Nothing
        Me.qgDistrictRecords.GlobalGLDSYSDistrict = Nothing
        Me.qgDistrictRecords.GridBold = False
        Me.qgDistrictRecords.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgDistrictRecords.GrowingCombo = False
        Me.qgDistrictRecords.HeaderBold = False
        Me.qgDistrictRecords.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgDistrictRecords.ImportBypassRowsWithDuplicateData = False
        Me.qgDistrictRecords.ImportColumns = 0
        Me.qgDistrictRecords.ImportMaximumRows = 10000
        Me.qgDistrictRecords.InterceptTabs = True
        Me.qgDistrictRecords.JustCalculateNoOfPages = False
        Me.qgDistrictRecords.Location = New System.Drawing.Point(0, 62)
        Me.qgDistrictRecords.Name = "qgDistrictRecords"
        Me.qgDistrictRecords.Persistence = False
        Me.qgDistrictRecords.PresetNewAccountClassColumnWithWildCards = False
        Me.qgDistrictRecords.RowHeight = 22
        Me.qgDistrictRecords.Size = New System.Drawing.Size(633, 240)
        Me.qgDistrictRecords.SmartCombo = False
        Me.qgDistrictRecords.TabIndex = 27
        Me.qgDistrictRecords.WordWrap = True
        '
        'colDistrict
        '
        Me.colDistrict.DataPropertyName = "colDistrict"
        Me.colDistrict.HeaderText = "District"
        Me.colDistrict.Name = "colDistrict"
        Me.colDistrict.ReadOnly = True
        Me.colDistrict.Width = 70
        '
        'colStatus
        '
        Me.colStatus.DataPropertyName = "colStatus"
        Me.colStatus.HeaderText = "Status"
        Me.colStatus.Name = "colStatus"
        Me.colStatus.ReadOnly = True
        Me.colStatus.Width = 150
        '
        'colEnableBatch
        '
        Me.colEnableBatch.DataPropertyName = "colEnableBatch"
        Me.colEnableBatch.FalseValue = "N"
        Me.colEnableBatch.HeaderText = "Enable Batching"
        Me.colEnableBatch.Name = "colEnableBatch"
        Me.colEnableBatch.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colEnableBatch.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colEnableBatch.TrueValue = "Y"
        '
        'colAllowRev
        '
        Me.colAllowRev.DataPropertyName = "colAllowRev"
        Me.colAllowRev.FalseValue = "N"
        Me.colAllowRev.HeaderText = "Allow Revolving"
        Me.colAllowRev.Name = "colAllowRev"
        Me.colAllowRev.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colAllowRev.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colAllowRev.TrueValue = "Y"
        '
        'colUpdateTime
        '
        Me.colUpdateTime.DataPropertyName = "colUpdateTime"
        Me.colUpdateTime.HeaderText = "Update Time"
        Me.colUpdateTime.Name = "colUpdateTime"
        Me.colUpdateTime.ReadOnly = True
        '
        'colStatusCode
        '
        Me.colStatusCode.DataPropertyName = "colStatusCode"
        Me.colStatusCode.HeaderText = "Status Code"
        Me.colStatusCode.Name = "colStatusCode"
        Me.colStatusCode.ReadOnly = True
        Me.colStatusCode.Visible = False
        '
        'colBatchChanged
        '
        Me.colBatchChanged.DataPropertyName = "colBatchChanged"
        Me.colBatchChanged.HeaderText = "Batch Changed"
        Me.colBatchChanged.Name = "colBatchChanged"
        Me.colBatchChanged.ReadOnly = True
        Me.colBatchChanged.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.cboDistricts)
        Me.Panel2.Controls.Add(Me.qcbAllDistricts)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(633, 62)
        Me.Panel2.TabIndex = 26
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(85, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "District:"
        '
        'qcbAllDistricts
        '
        Me.qcbAllDistricts.AutoSize = True
        Me.qcbAllDistricts.Editable = True
        Me.qcbAllDistricts.Location = New System.Drawing.Point(433, 29)
        Me.qcbAllDistricts.Name = "qcbAllDistricts"
        Me.qcbAllDistricts.Size = New System.Drawing.Size(77, 17)
        Me.qcbAllDistricts.TabIndex = 25
        Me.qcbAllDistricts.Text = "All Districts"
        Me.qcbAllDistricts.UseVisualStyleBackColor = True
        '
        'dlgSetBatchEnviron
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(633, 327)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgSetBatchEnviron"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Set Batch Environment"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me._DistrictBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.qgDistrictRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbReturn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents cboDistricts As System.Windows.Forms.ComboBox
    Friend WithEvents _DistrictBindingSource As BindingSource
    Friend WithEvents Panel1 As Panel
    Friend WithEvents qcbAllDistricts As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents qgDistrictRecords As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents colDistrict As DataGridViewTextBoxColumn
    Friend WithEvents colStatus As DataGridViewTextBoxColumn
    Friend WithEvents colEnableBatch As DataGridViewCheckBoxColumn
    Friend WithEvents colAllowRev As DataGridViewCheckBoxColumn
    Friend WithEvents colUpdateTime As DataGridViewTextBoxColumn
    Friend WithEvents colStatusCode As DataGridViewTextBoxColumn
    Friend WithEvents colBatchChanged As DataGridViewTextBoxColumn
    Friend WithEvents Label1 As Label
End Class
