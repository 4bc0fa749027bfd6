<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgAddBatch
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgAddBatch))
    Me.cboDistricts = New System.Windows.Forms.ComboBox()
    Me.lblDistrict = New System.Windows.Forms.Label()
    Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
    Me.tsbReturn = New System.Windows.Forms.ToolStripButton()
    Me.tsbSave = New System.Windows.Forms.ToolStripButton()
    Me.tsbCancel = New System.Windows.Forms.ToolStripButton()
    Me.tsbClearScreen = New System.Windows.Forms.ToolStripButton()
    Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
    Me.qchkUsePaymentDueDates = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
    Me.qchkOverrideDD = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
    Me.qtbDescription = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
    Me.qlDescription = New TELTANORSystem.GUI.Controls.TELTANORLabel()
    Me.qtbBatch = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
    Me.qlBatchNo = New TELTANORSystem.GUI.Controls.TELTANORLabel()
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.qdpXDueDateClosed = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
    Me.qdpXDueDateLast = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
    Me.qchkApplyDateLimits = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
    Me.qlXDueDateClosed = New TELTANORSystem.GUI.Controls.TELTANORLabel()
    Me.qlXDueDateLast = New TELTANORSystem.GUI.Controls.TELTANORLabel()
    Me.ToolStrip1.SuspendLayout()
    Me.SuspendLayout()
    '
    'cboDistricts
    '
    Me.cboDistricts.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
    Me.cboDistricts.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
    Me.cboDistricts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboDistricts.FormattingEnabled = True
    Me.cboDistricts.Items.AddRange(New Object() {"80"})
    Me.cboDistricts.Location = New System.Drawing.Point(174, 57)
    Me.cboDistricts.Name = "cboDistricts"
    Me.cboDistricts.Size = New System.Drawing.Size(261, 21)
    Me.cboDistricts.Sorted = True
    Me.cboDistricts.TabIndex = 1
    '
    'lblDistrict
    '
    Me.lblDistrict.Location = New System.Drawing.Point(28, 60)
    Me.lblDistrict.Name = "lblDistrict"
    Me.lblDistrict.Size = New System.Drawing.Size(142, 13)
    Me.lblDistrict.TabIndex = 0
    Me.lblDistrict.Text = "District :"
    Me.lblDistrict.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'ToolStrip1
    '
    Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbReturn, Me.tsbSave, Me.tsbCancel, Me.tsbClearScreen, Me.tsbPrintScreen})
    Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
    Me.ToolStrip1.Name = "ToolStrip1"
    Me.ToolStrip1.Size = New System.Drawing.Size(465, 25)
    Me.ToolStrip1.TabIndex = 13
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
    'tsbClearScreen
    '
    Me.tsbClearScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbClearScreen.Image = CType(resources.GetObject("tsbClearScreen.Image"), System.Drawing.Image)
    Me.tsbClearScreen.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbClearScreen.Name = "tsbClearScreen"
    Me.tsbClearScreen.Size = New System.Drawing.Size(23, 22)
    Me.tsbClearScreen.Text = "ToolStripButton1"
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
    'qchkUsePaymentDueDates
    '
    Me.qchkUsePaymentDueDates.CheckAlign = System.Drawing.ContentAlignment.TopRight
    Me.qchkUsePaymentDueDates.Editable = True
    Me.qchkUsePaymentDueDates.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.qchkUsePaymentDueDates.Location = New System.Drawing.Point(12, 180)
    Me.qchkUsePaymentDueDates.Name = "qchkUsePaymentDueDates"
    Me.qchkUsePaymentDueDates.Size = New System.Drawing.Size(176, 17)
    Me.qchkUsePaymentDueDates.TabIndex = 7
    Me.qchkUsePaymentDueDates.Text = "Use Payment Due Dates:"
    Me.qchkUsePaymentDueDates.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.ToolTip1.SetToolTip(Me.qchkUsePaymentDueDates, "Select if this batch is Date Controlled.  Transactions in the batch will only be p" & _
        "rocessed on the specified Due Date.")
    Me.qchkUsePaymentDueDates.UseVisualStyleBackColor = True
    Me.qchkUsePaymentDueDates.Visible = False
    '
    'qchkOverrideDD
    '
    Me.qchkOverrideDD.CheckAlign = System.Drawing.ContentAlignment.TopRight
    Me.qchkOverrideDD.Editable = True
    Me.qchkOverrideDD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.qchkOverrideDD.Location = New System.Drawing.Point(31, 150)
    Me.qchkOverrideDD.Name = "qchkOverrideDD"
    Me.qchkOverrideDD.Size = New System.Drawing.Size(157, 17)
    Me.qchkOverrideDD.TabIndex = 6
    Me.qchkOverrideDD.Text = "Override DD:"
    Me.qchkOverrideDD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.qchkOverrideDD.UseVisualStyleBackColor = True
    '
    'qtbDescription
    '
    Me.qtbDescription.AllowNegativeNumbers = False
    Me.qtbDescription.AssociateLabel = Nothing
    Me.qtbDescription.AssociateLabelAutoSize = False
    Me.qtbDescription.AssociateLabelHighlightOnFocus = False
    Me.qtbDescription.AssociateLabelPadding = 0
    Me.qtbDescription.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOfControl
    Me.qtbDescription.AssociateLabelText = Nothing
    Me.qtbDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.qtbDescription.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.qtbDescription.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
    Me.qtbDescription.ChangeBackColorOnFocus = True
    Me.qtbDescription.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.STRINGS_ONLY
    Me.qtbDescription.Editable = True
    Me.qtbDescription.EnforceLowerCase = False
    Me.qtbDescription.EnforceNormalCase = False
    Me.qtbDescription.EnforceUpperCase = False
    Me.qtbDescription.HasAssociateLabel = False
    Me.qtbDescription.Location = New System.Drawing.Point(174, 117)
    Me.qtbDescription.MaxLength = 30
    Me.qtbDescription.MoneyPrecision = 2
    Me.qtbDescription.Name = "qtbDescription"
    Me.qtbDescription.Size = New System.Drawing.Size(207, 20)
    Me.qtbDescription.TabIndex = 5
    '
    'qlDescription
    '
    Me.qlDescription.BorderColor = System.Drawing.Color.Blue
    Me.qlDescription.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
    Me.qlDescription.BorderWidth = 1.3!
    Me.qlDescription.Location = New System.Drawing.Point(28, 120)
    Me.qlDescription.Name = "qlDescription"
    Me.qlDescription.OnFocusForeColor = System.Drawing.Color.Blue
    Me.qlDescription.Size = New System.Drawing.Size(142, 13)
    Me.qlDescription.TabIndex = 4
    Me.qlDescription.Text = "Description:"
    Me.qlDescription.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.qlDescription.WillDrawBorder = True
    '
    'qtbBatch
    '
    Me.qtbBatch.AllowNegativeNumbers = False
    Me.qtbBatch.AssociateLabel = Nothing
    Me.qtbBatch.AssociateLabelAutoSize = False
    Me.qtbBatch.AssociateLabelHighlightOnFocus = True
    Me.qtbBatch.AssociateLabelPadding = 5
    Me.qtbBatch.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOfControl
    Me.qtbBatch.AssociateLabelText = ""
    Me.qtbBatch.BackColor = System.Drawing.Color.White
    Me.qtbBatch.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.qtbBatch.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
    Me.qtbBatch.ChangeBackColorOnFocus = True
    Me.qtbBatch.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.STRINGS_ONLY
    Me.qtbBatch.Editable = True
    Me.qtbBatch.EnforceLowerCase = False
    Me.qtbBatch.EnforceNormalCase = False
    Me.qtbBatch.EnforceUpperCase = False
    Me.qtbBatch.HasAssociateLabel = False
    Me.qtbBatch.Location = New System.Drawing.Point(174, 87)
    Me.qtbBatch.MaxLength = 4
    Me.qtbBatch.MoneyPrecision = 2
    Me.qtbBatch.Name = "qtbBatch"
    Me.qtbBatch.Size = New System.Drawing.Size(59, 20)
    Me.qtbBatch.TabIndex = 3
    '
    'qlBatchNo
    '
    Me.qlBatchNo.BorderColor = System.Drawing.Color.Blue
    Me.qlBatchNo.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
    Me.qlBatchNo.BorderWidth = 1.3!
    Me.qlBatchNo.Location = New System.Drawing.Point(28, 90)
    Me.qlBatchNo.Name = "qlBatchNo"
    Me.qlBatchNo.OnFocusForeColor = System.Drawing.Color.Blue
    Me.qlBatchNo.Size = New System.Drawing.Size(142, 13)
    Me.qlBatchNo.TabIndex = 2
    Me.qlBatchNo.Text = "Batch Number:"
    Me.qlBatchNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.qlBatchNo.WillDrawBorder = True
    '
    'qdpXDueDateClosed
    '
    Me.qdpXDueDateClosed.AssociateLabel = Nothing
    Me.qdpXDueDateClosed.AssociateLabelAutoSize = False
    Me.qdpXDueDateClosed.AssociateLabelHighlightOnFocus = False
    Me.qdpXDueDateClosed.AssociateLabelPadding = 0
    Me.qdpXDueDateClosed.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOfControl
    Me.qdpXDueDateClosed.AssociateLabelText = Nothing
    Me.qdpXDueDateClosed.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
    Me.qdpXDueDateClosed.ChangeBackColorOnFocus = True
    Me.qdpXDueDateClosed.CustomFormat = "MM/dd/yyyy"
    Me.qdpXDueDateClosed.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.JustThrowError
    Me.qdpXDueDateClosed.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.Standard_Date_String
    Me.qdpXDueDateClosed.Editable = True
    Me.qdpXDueDateClosed.Format = System.Windows.Forms.DateTimePickerFormat.Custom
    Me.qdpXDueDateClosed.HasAssociateLabel = False
    Me.qdpXDueDateClosed.Location = New System.Drawing.Point(174, 236)
    Me.qdpXDueDateClosed.Name = "qdpXDueDateClosed"
    Me.qdpXDueDateClosed.Size = New System.Drawing.Size(87, 20)
    Me.qdpXDueDateClosed.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.AM2000
    Me.qdpXDueDateClosed.TabIndex = 10
    Me.qdpXDueDateClosed.TabStop = False
    Me.ToolTip1.SetToolTip(Me.qdpXDueDateClosed, "Enter the date the batch will be locked, after which no more payments can be enter" & _
        "ed.")
    Me.qdpXDueDateClosed.Value = New Date(2013, 2, 21, 0, 0, 0, 0)
    '
    'qdpXDueDateLast
    '
    Me.qdpXDueDateLast.AssociateLabel = Nothing
    Me.qdpXDueDateLast.AssociateLabelAutoSize = False
    Me.qdpXDueDateLast.AssociateLabelHighlightOnFocus = False
    Me.qdpXDueDateLast.AssociateLabelPadding = 0
    Me.qdpXDueDateLast.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOfControl
    Me.qdpXDueDateLast.AssociateLabelText = Nothing
    Me.qdpXDueDateLast.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
    Me.qdpXDueDateLast.ChangeBackColorOnFocus = True
    Me.qdpXDueDateLast.CustomFormat = "MM/dd/yyyy"
    Me.qdpXDueDateLast.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.JustThrowError
    Me.qdpXDueDateLast.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.Standard_Date_String
    Me.qdpXDueDateLast.Editable = True
    Me.qdpXDueDateLast.Format = System.Windows.Forms.DateTimePickerFormat.Custom
    Me.qdpXDueDateLast.HasAssociateLabel = False
    Me.qdpXDueDateLast.Location = New System.Drawing.Point(174, 266)
    Me.qdpXDueDateLast.Name = "qdpXDueDateLast"
    Me.qdpXDueDateLast.Size = New System.Drawing.Size(87, 20)
    Me.qdpXDueDateLast.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.AM2000
    Me.qdpXDueDateLast.TabIndex = 12
    Me.qdpXDueDateLast.TabStop = False
    Me.ToolTip1.SetToolTip(Me.qdpXDueDateLast, "A payment with a due date beyond this will not be accepted.")
    Me.qdpXDueDateLast.Value = New Date(2013, 2, 21, 0, 0, 0, 0)
    '
    'qchkApplyDateLimits
    '
    Me.qchkApplyDateLimits.CheckAlign = System.Drawing.ContentAlignment.TopRight
    Me.qchkApplyDateLimits.Editable = True
    Me.qchkApplyDateLimits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.qchkApplyDateLimits.Location = New System.Drawing.Point(2, 210)
    Me.qchkApplyDateLimits.Name = "qchkApplyDateLimits"
    Me.qchkApplyDateLimits.Size = New System.Drawing.Size(186, 17)
    Me.qchkApplyDateLimits.TabIndex = 8
    Me.qchkApplyDateLimits.Text = "Apply Date Limits:"
    Me.qchkApplyDateLimits.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.qchkApplyDateLimits.UseVisualStyleBackColor = True
    '
    'qlXDueDateClosed
    '
    Me.qlXDueDateClosed.BackColor = System.Drawing.SystemColors.Control
    Me.qlXDueDateClosed.BorderColor = System.Drawing.Color.Blue
    Me.qlXDueDateClosed.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
    Me.qlXDueDateClosed.BorderWidth = 1.3!
    Me.qlXDueDateClosed.Location = New System.Drawing.Point(28, 240)
    Me.qlXDueDateClosed.Name = "qlXDueDateClosed"
    Me.qlXDueDateClosed.OnFocusForeColor = System.Drawing.Color.Blue
    Me.qlXDueDateClosed.Size = New System.Drawing.Size(142, 13)
    Me.qlXDueDateClosed.TabIndex = 9
    Me.qlXDueDateClosed.Text = "Due Date Lock:"
    Me.qlXDueDateClosed.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.qlXDueDateClosed.WillDrawBorder = True
    '
    'qlXDueDateLast
    '
    Me.qlXDueDateLast.BackColor = System.Drawing.SystemColors.Control
    Me.qlXDueDateLast.BorderColor = System.Drawing.Color.Blue
    Me.qlXDueDateLast.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
    Me.qlXDueDateLast.BorderWidth = 1.3!
    Me.qlXDueDateLast.Location = New System.Drawing.Point(28, 270)
    Me.qlXDueDateLast.Name = "qlXDueDateLast"
    Me.qlXDueDateLast.OnFocusForeColor = System.Drawing.Color.Blue
    Me.qlXDueDateLast.Size = New System.Drawing.Size(142, 13)
    Me.qlXDueDateLast.TabIndex = 11
    Me.qlXDueDateLast.Text = "Last Possible Due Date:"
    Me.qlXDueDateLast.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.qlXDueDateLast.WillDrawBorder = True
    '
    'dlgAddBatch
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(465, 334)
    Me.Controls.Add(Me.qchkUsePaymentDueDates)
    Me.Controls.Add(Me.qchkApplyDateLimits)
    Me.Controls.Add(Me.qchkOverrideDD)
    Me.Controls.Add(Me.qdpXDueDateClosed)
    Me.Controls.Add(Me.qdpXDueDateLast)
    Me.Controls.Add(Me.qlXDueDateClosed)
    Me.Controls.Add(Me.qlXDueDateLast)
    Me.Controls.Add(Me.qtbDescription)
    Me.Controls.Add(Me.ToolStrip1)
    Me.Controls.Add(Me.qlDescription)
    Me.Controls.Add(Me.qtbBatch)
    Me.Controls.Add(Me.qlBatchNo)
    Me.Controls.Add(Me.lblDistrict)
    Me.Controls.Add(Me.cboDistricts)
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "dlgAddBatch"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "dlgAddBatch"
    Me.ToolStrip1.ResumeLayout(False)
    Me.ToolStrip1.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents cboDistricts As System.Windows.Forms.ComboBox
  Friend WithEvents lblDistrict As System.Windows.Forms.Label
  Friend WithEvents qlBatchNo As TELTANORSystem.GUI.Controls.TELTANORLabel
  Friend WithEvents qtbBatch As TELTANORSystem.GUI.Controls.TELTANORTextBox
  Friend WithEvents qlDescription As TELTANORSystem.GUI.Controls.TELTANORLabel
  Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
  Friend WithEvents qtbDescription As TELTANORSystem.GUI.Controls.TELTANORTextBox
  Friend WithEvents qchkOverrideDD As TELTANORSystem.GUI.Controls.TELTANORCheckBox
  Friend WithEvents tsbReturn As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbCancel As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
  Friend WithEvents qchkUsePaymentDueDates As TELTANORSystem.GUI.Controls.TELTANORCheckBox
  Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
  Friend WithEvents qdpXDueDateClosed As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
  Friend WithEvents qdpXDueDateLast As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
  Friend WithEvents qchkApplyDateLimits As TELTANORSystem.GUI.Controls.TELTANORCheckBox
  Friend WithEvents qlXDueDateClosed As TELTANORSystem.GUI.Controls.TELTANORLabel
  Friend WithEvents qlXDueDateLast As TELTANORSystem.GUI.Controls.TELTANORLabel
  Friend WithEvents tsbClearScreen As System.Windows.Forms.ToolStripButton
End Class
