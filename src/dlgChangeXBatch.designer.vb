<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgChangeXBatch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgChangeXBatch))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbReturn = New System.Windows.Forms.ToolStripButton()
        Me.tsbCancel = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.qdpXDueDateClosed = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.qdpXDueDateLast = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.qchkApplyDateLimits = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qlDueDateLock = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlDueDateLast = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.grpXDueDate = New System.Windows.Forms.GroupBox()
        Me.qlDi = New System.Windows.Forms.Label()
        Me.qlBatchNo = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlXBatchDescription = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlXType = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel6 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlXStatus = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.tsbClearScreen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1.SuspendLayout()
        Me.grpXDueDate.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(50, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "District :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbReturn, Me.tsbCancel, Me.tsbClearScreen, Me.tsbPrintScreen})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(328, 25)
        Me.ToolStrip1.TabIndex = 11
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
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(50, 140)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(95, 13)
        Me.TeltanorLabel2.TabIndex = 8
        Me.TeltanorLabel2.Text = "Description:"
        Me.TeltanorLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(50, 80)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(95, 13)
        Me.TeltanorLabel1.TabIndex = 2
        Me.TeltanorLabel1.Text = "Batch Number:"
        Me.TeltanorLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'qdpXDueDateClosed
        '
        Me.qdpXDueDateClosed.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qdpXDueDateClosed.AssociateLabel = Nothing
        Me.qdpXDueDateClosed.AssociateLabelAutoSize = False
        Me.qdpXDueDateClosed.AssociateLabelHighlightOnFocus = False
        Me.qdpXDueDateClosed.AssociateLabelPadding = 0
        Me.qdpXDueDateClosed.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Off
        Me.qdpXDueDateClosed.AssociateLabelText = Nothing
        Me.qdpXDueDateClosed.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdpXDueDateClosed.ChangeBackColorOnFocus = True
        Me.qdpXDueDateClosed.CustomFormat = "MM/dd/yyyy"
        Me.qdpXDueDateClosed.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Current
        Me.qdpXDueDateClosed.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.CCYYMMDD
        Me.qdpXDueDateClosed.Editable = True
        Me.qdpXDueDateClosed.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpXDueDateClosed.HasAssociateLabel = False
        Me.qdpXDueDateClosed.Location = New System.Drawing.Point(173, 53)
        Me.qdpXDueDateClosed.Name = "qdpXDueDateClosed"
        Me.qdpXDueDateClosed.Size = New System.Drawing.Size(87, 20)
        Me.qdpXDueDateClosed.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.MonthDayYear
        Me.qdpXDueDateClosed.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.qdpXDueDateClosed, "Enter the date the batch will be locked, after which no more payments can be entered.")
        Me.qdpXDueDateClosed.Value = New Date(2013, 2, 21, 0, 0, 0, 0)
        '
        'qdpXDueDateLast
        '
        Me.qdpXDueDateLast.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qdpXDueDateLast.AssociateLabel = Nothing
        Me.qdpXDueDateLast.AssociateLabelAutoSize = False
        Me.qdpXDueDateLast.AssociateLabelHighlightOnFocus = False
        Me.qdpXDueDateLast.AssociateLabelPadding = 0
        Me.qdpXDueDateLast.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Off
        Me.qdpXDueDateLast.AssociateLabelText = Nothing
        Me.qdpXDueDateLast.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdpXDueDateLast.ChangeBackColorOnFocus = True
        Me.qdpXDueDateLast.CustomFormat = "MM/dd/yyyy"
        Me.qdpXDueDateLast.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Current
        Me.qdpXDueDateLast.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.CCYYMMDD
        Me.qdpXDueDateLast.Editable = True
        Me.qdpXDueDateLast.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpXDueDateLast.HasAssociateLabel = False
        Me.qdpXDueDateLast.Location = New System.Drawing.Point(173, 86)
        Me.qdpXDueDateLast.Name = "qdpXDueDateLast"
        Me.qdpXDueDateLast.Size = New System.Drawing.Size(87, 20)
        Me.qdpXDueDateLast.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.MonthDayYear
        Me.qdpXDueDateLast.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.qdpXDueDateLast, "A payment with a due date beyond this will not be accepted.")
        Me.qdpXDueDateLast.Value = New Date(2013, 2, 21, 0, 0, 0, 0)
        '
        'qchkApplyDateLimits
        '
        Me.qchkApplyDateLimits.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qchkApplyDateLimits.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.qchkApplyDateLimits.Editable = True
        Me.qchkApplyDateLimits.Location = New System.Drawing.Point(4, 26)
        Me.qchkApplyDateLimits.Name = "qchkApplyDateLimits"
        Me.qchkApplyDateLimits.Size = New System.Drawing.Size(183, 17)
        Me.qchkApplyDateLimits.TabIndex = 0
        Me.qchkApplyDateLimits.Text = "Apply Date Limits:"
        Me.qchkApplyDateLimits.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.qchkApplyDateLimits.UseVisualStyleBackColor = True
        '
        'qlDueDateLock
        '
        Me.qlDueDateLock.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qlDueDateLock.BorderColor = System.Drawing.Color.Blue
        Me.qlDueDateLock.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlDueDateLock.BorderWidth = 1.3!
        Me.qlDueDateLock.Location = New System.Drawing.Point(27, 57)
        Me.qlDueDateLock.Name = "qlDueDateLock"
        Me.qlDueDateLock.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlDueDateLock.Size = New System.Drawing.Size(142, 13)
        Me.qlDueDateLock.TabIndex = 1
        Me.qlDueDateLock.Text = "Due Date Lock:"
        Me.qlDueDateLock.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.qlDueDateLock.WillDrawBorder = True
        '
        'qlDueDateLast
        '
        Me.qlDueDateLast.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qlDueDateLast.BorderColor = System.Drawing.Color.Blue
        Me.qlDueDateLast.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlDueDateLast.BorderWidth = 1.3!
        Me.qlDueDateLast.Location = New System.Drawing.Point(27, 90)
        Me.qlDueDateLast.Name = "qlDueDateLast"
        Me.qlDueDateLast.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlDueDateLast.Size = New System.Drawing.Size(142, 13)
        Me.qlDueDateLast.TabIndex = 3
        Me.qlDueDateLast.Text = "Last Possible Due Date:"
        Me.qlDueDateLast.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.qlDueDateLast.WillDrawBorder = True
        '
        'grpXDueDate
        '
        Me.grpXDueDate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpXDueDate.Controls.Add(Me.qdpXDueDateClosed)
        Me.grpXDueDate.Controls.Add(Me.qdpXDueDateLast)
        Me.grpXDueDate.Controls.Add(Me.qchkApplyDateLimits)
        Me.grpXDueDate.Controls.Add(Me.qlDueDateLock)
        Me.grpXDueDate.Controls.Add(Me.qlDueDateLast)
        Me.grpXDueDate.Location = New System.Drawing.Point(23, 175)
        Me.grpXDueDate.Name = "grpXDueDate"
        Me.grpXDueDate.Size = New System.Drawing.Size(273, 118)
        Me.grpXDueDate.TabIndex = 10
        Me.grpXDueDate.TabStop = False
        Me.grpXDueDate.Text = "Due Date Control"
        '
        'qlDi
        '
        Me.qlDi.AutoSize = True
        Me.qlDi.Location = New System.Drawing.Point(148, 60)
        Me.qlDi.Name = "qlDi"
        Me.qlDi.Size = New System.Drawing.Size(42, 13)
        Me.qlDi.TabIndex = 1
        Me.qlDi.Text = "District "
        Me.qlDi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'qlBatchNo
        '
        Me.qlBatchNo.AutoSize = True
        Me.qlBatchNo.BorderColor = System.Drawing.Color.Blue
        Me.qlBatchNo.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlBatchNo.BorderWidth = 1.3!
        Me.qlBatchNo.Location = New System.Drawing.Point(148, 80)
        Me.qlBatchNo.Name = "qlBatchNo"
        Me.qlBatchNo.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlBatchNo.Size = New System.Drawing.Size(75, 13)
        Me.qlBatchNo.TabIndex = 3
        Me.qlBatchNo.Text = "Batch Number"
        Me.qlBatchNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.qlBatchNo.WillDrawBorder = True
        '
        'qlXBatchDescription
        '
        Me.qlXBatchDescription.AutoSize = True
        Me.qlXBatchDescription.BorderColor = System.Drawing.Color.Blue
        Me.qlXBatchDescription.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlXBatchDescription.BorderWidth = 1.3!
        Me.qlXBatchDescription.Location = New System.Drawing.Point(148, 140)
        Me.qlXBatchDescription.Name = "qlXBatchDescription"
        Me.qlXBatchDescription.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlXBatchDescription.Size = New System.Drawing.Size(60, 13)
        Me.qlXBatchDescription.TabIndex = 9
        Me.qlXBatchDescription.Text = "Description"
        Me.qlXBatchDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.qlXBatchDescription.WillDrawBorder = True
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(50, 100)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(95, 13)
        Me.TeltanorLabel3.TabIndex = 4
        Me.TeltanorLabel3.Text = "Type:"
        Me.TeltanorLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'qlXType
        '
        Me.qlXType.AutoSize = True
        Me.qlXType.BorderColor = System.Drawing.Color.Blue
        Me.qlXType.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlXType.BorderWidth = 1.3!
        Me.qlXType.Location = New System.Drawing.Point(148, 100)
        Me.qlXType.Name = "qlXType"
        Me.qlXType.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlXType.Size = New System.Drawing.Size(31, 13)
        Me.qlXType.TabIndex = 5
        Me.qlXType.Text = "Type"
        Me.qlXType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.qlXType.WillDrawBorder = True
        '
        'TeltanorLabel6
        '
        Me.TeltanorLabel6.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel6.BorderWidth = 1.3!
        Me.TeltanorLabel6.Location = New System.Drawing.Point(50, 120)
        Me.TeltanorLabel6.Name = "TeltanorLabel6"
        Me.TeltanorLabel6.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.Size = New System.Drawing.Size(95, 13)
        Me.TeltanorLabel6.TabIndex = 6
        Me.TeltanorLabel6.Text = "Status:"
        Me.TeltanorLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel6.WillDrawBorder = True
        '
        'qlXStatus
        '
        Me.qlXStatus.AutoSize = True
        Me.qlXStatus.BorderColor = System.Drawing.Color.Blue
        Me.qlXStatus.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlXStatus.BorderWidth = 1.3!
        Me.qlXStatus.Location = New System.Drawing.Point(148, 120)
        Me.qlXStatus.Name = "qlXStatus"
        Me.qlXStatus.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlXStatus.Size = New System.Drawing.Size(37, 13)
        Me.qlXStatus.TabIndex = 7
        Me.qlXStatus.Text = "Status"
        Me.qlXStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.qlXStatus.WillDrawBorder = True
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
        'dlgChangeXBatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(328, 334)
        Me.Controls.Add(Me.grpXDueDate)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.qlXType)
        Me.Controls.Add(Me.qlXStatus)
        Me.Controls.Add(Me.qlXBatchDescription)
        Me.Controls.Add(Me.TeltanorLabel3)
        Me.Controls.Add(Me.TeltanorLabel6)
        Me.Controls.Add(Me.TeltanorLabel2)
        Me.Controls.Add(Me.qlBatchNo)
        Me.Controls.Add(Me.TeltanorLabel1)
        Me.Controls.Add(Me.qlDi)
        Me.Controls.Add(Me.Label1)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgChangeXBatch"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "dlgChangeXBatch"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.grpXDueDate.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbReturn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents qdpXDueDateClosed As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents qdpXDueDateLast As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents qchkApplyDateLimits As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qlDueDateLock As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlDueDateLast As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents grpXDueDate As System.Windows.Forms.GroupBox
    Friend WithEvents qlDi As System.Windows.Forms.Label
    Friend WithEvents qlBatchNo As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlXBatchDescription As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlXType As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel6 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlXStatus As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents tsbClearScreen As System.Windows.Forms.ToolStripButton
End Class
