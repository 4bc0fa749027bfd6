<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTest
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
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusStrip2 = New System.Windows.Forms.StatusStrip()
        Me.TeltanorCommandButton6 = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.TeltanorCommandButton5 = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.TeltanorCommandButton4 = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.TeltanorCommandButton3 = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.TeltanorCommandButton2 = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.TeltanorCommandButton1 = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.TeltanorCommandButton7 = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.TeltanorDateTimePicker1 = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(652, 24)
        Me.MenuStrip1.TabIndex = 7
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(652, 25)
        Me.ToolStrip1.TabIndex = 8
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.Top
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 49)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(652, 22)
        Me.StatusStrip1.TabIndex = 9
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusStrip2
        '
        Me.StatusStrip2.Location = New System.Drawing.Point(0, 339)
        Me.StatusStrip2.Name = "StatusStrip2"
        Me.StatusStrip2.Size = New System.Drawing.Size(652, 22)
        Me.StatusStrip2.TabIndex = 10
        Me.StatusStrip2.Text = "StatusStrip2"
        '
        'TeltanorCommandButton6
        '
        Me.TeltanorCommandButton6.DisabledImage = Nothing
        Me.TeltanorCommandButton6.DisabledImageFileName = Nothing
        Me.TeltanorCommandButton6.EnabledImage = Nothing
        Me.TeltanorCommandButton6.EnabledImageFileName = Nothing
        Me.TeltanorCommandButton6.HighlightColor = System.Drawing.Color.Blue
        Me.TeltanorCommandButton6.HighlightOnMouseHover = True
        Me.TeltanorCommandButton6.HighlightPattern = System.Drawing.Drawing2D.DashStyle.DashDotDot
        Me.TeltanorCommandButton6.HighlightRectOffset = 5
        Me.TeltanorCommandButton6.HighlightWidth = 1.0!
        Me.TeltanorCommandButton6.Location = New System.Drawing.Point(140, 184)
        Me.TeltanorCommandButton6.Name = "TeltanorCommandButton6"
        Me.TeltanorCommandButton6.Size = New System.Drawing.Size(75, 23)
        Me.TeltanorCommandButton6.TabIndex = 6
        Me.TeltanorCommandButton6.Text = "TeltanorCommandButton6"
        Me.TeltanorCommandButton6.UseVisualStyleBackColor = True
        '
        'TeltanorCommandButton5
        '
        Me.TeltanorCommandButton5.DisabledImage = Nothing
        Me.TeltanorCommandButton5.DisabledImageFileName = Nothing
        Me.TeltanorCommandButton5.EnabledImage = Nothing
        Me.TeltanorCommandButton5.EnabledImageFileName = Nothing
        Me.TeltanorCommandButton5.HighlightColor = System.Drawing.Color.Blue
        Me.TeltanorCommandButton5.HighlightOnMouseHover = True
        Me.TeltanorCommandButton5.HighlightPattern = System.Drawing.Drawing2D.DashStyle.DashDotDot
        Me.TeltanorCommandButton5.HighlightRectOffset = 5
        Me.TeltanorCommandButton5.HighlightWidth = 1.0!
        Me.TeltanorCommandButton5.Location = New System.Drawing.Point(275, 243)
        Me.TeltanorCommandButton5.Name = "TeltanorCommandButton5"
        Me.TeltanorCommandButton5.Size = New System.Drawing.Size(75, 23)
        Me.TeltanorCommandButton5.TabIndex = 4
        Me.TeltanorCommandButton5.Text = "TeltanorCommandButton5"
        Me.TeltanorCommandButton5.UseVisualStyleBackColor = True
        '
        'TeltanorCommandButton4
        '
        Me.TeltanorCommandButton4.DisabledImage = Nothing
        Me.TeltanorCommandButton4.DisabledImageFileName = Nothing
        Me.TeltanorCommandButton4.EnabledImage = Nothing
        Me.TeltanorCommandButton4.EnabledImageFileName = Nothing
        Me.TeltanorCommandButton4.HighlightColor = System.Drawing.Color.Blue
        Me.TeltanorCommandButton4.HighlightOnMouseHover = True
        Me.TeltanorCommandButton4.HighlightPattern = System.Drawing.Drawing2D.DashStyle.DashDotDot
        Me.TeltanorCommandButton4.HighlightRectOffset = 5
        Me.TeltanorCommandButton4.HighlightWidth = 1.0!
        Me.TeltanorCommandButton4.Location = New System.Drawing.Point(140, 243)
        Me.TeltanorCommandButton4.Name = "TeltanorCommandButton4"
        Me.TeltanorCommandButton4.Size = New System.Drawing.Size(75, 23)
        Me.TeltanorCommandButton4.TabIndex = 3
        Me.TeltanorCommandButton4.Text = "TeltanorCommandButton4"
        Me.TeltanorCommandButton4.UseVisualStyleBackColor = True
        '
        'TeltanorCommandButton3
        '
        Me.TeltanorCommandButton3.DisabledImage = Nothing
        Me.TeltanorCommandButton3.DisabledImageFileName = Nothing
        Me.TeltanorCommandButton3.EnabledImage = Nothing
        Me.TeltanorCommandButton3.EnabledImageFileName = Nothing
        Me.TeltanorCommandButton3.HighlightColor = System.Drawing.Color.Blue
        Me.TeltanorCommandButton3.HighlightOnMouseHover = True
        Me.TeltanorCommandButton3.HighlightPattern = System.Drawing.Drawing2D.DashStyle.DashDotDot
        Me.TeltanorCommandButton3.HighlightRectOffset = 5
        Me.TeltanorCommandButton3.HighlightWidth = 1.0!
        Me.TeltanorCommandButton3.Location = New System.Drawing.Point(349, 184)
        Me.TeltanorCommandButton3.Name = "TeltanorCommandButton3"
        Me.TeltanorCommandButton3.Size = New System.Drawing.Size(75, 23)
        Me.TeltanorCommandButton3.TabIndex = 2
        Me.TeltanorCommandButton3.Text = "TeltanorCommandButton3"
        Me.TeltanorCommandButton3.UseVisualStyleBackColor = True
        '
        'TeltanorCommandButton2
        '
        Me.TeltanorCommandButton2.DisabledImage = Nothing
        Me.TeltanorCommandButton2.DisabledImageFileName = Nothing
        Me.TeltanorCommandButton2.EnabledImage = Nothing
        Me.TeltanorCommandButton2.EnabledImageFileName = Nothing
        Me.TeltanorCommandButton2.HighlightColor = System.Drawing.Color.Blue
        Me.TeltanorCommandButton2.HighlightOnMouseHover = True
        Me.TeltanorCommandButton2.HighlightPattern = System.Drawing.Drawing2D.DashStyle.DashDotDot
        Me.TeltanorCommandButton2.HighlightRectOffset = 5
        Me.TeltanorCommandButton2.HighlightWidth = 1.0!
        Me.TeltanorCommandButton2.Location = New System.Drawing.Point(246, 184)
        Me.TeltanorCommandButton2.Name = "TeltanorCommandButton2"
        Me.TeltanorCommandButton2.Size = New System.Drawing.Size(75, 23)
        Me.TeltanorCommandButton2.TabIndex = 1
        Me.TeltanorCommandButton2.Text = "TeltanorCommandButton2"
        Me.TeltanorCommandButton2.UseVisualStyleBackColor = True
        '
        'TeltanorCommandButton1
        '
        Me.TeltanorCommandButton1.DisabledImage = Nothing
        Me.TeltanorCommandButton1.DisabledImageFileName = Nothing
        Me.TeltanorCommandButton1.EnabledImage = Nothing
        Me.TeltanorCommandButton1.EnabledImageFileName = Nothing
        Me.TeltanorCommandButton1.HighlightColor = System.Drawing.Color.Blue
        Me.TeltanorCommandButton1.HighlightOnMouseHover = True
        Me.TeltanorCommandButton1.HighlightPattern = System.Drawing.Drawing2D.DashStyle.DashDotDot
        Me.TeltanorCommandButton1.HighlightRectOffset = 5
        Me.TeltanorCommandButton1.HighlightWidth = 1.0!
        Me.TeltanorCommandButton1.Location = New System.Drawing.Point(35, 184)
        Me.TeltanorCommandButton1.Name = "TeltanorCommandButton1"
        Me.TeltanorCommandButton1.Size = New System.Drawing.Size(75, 23)
        Me.TeltanorCommandButton1.TabIndex = 0
        Me.TeltanorCommandButton1.Text = "TeltanorCommandButton1"
        Me.TeltanorCommandButton1.UseVisualStyleBackColor = True
        '
        'TeltanorCommandButton7
        '
        Me.TeltanorCommandButton7.DisabledImage = Nothing
        Me.TeltanorCommandButton7.DisabledImageFileName = Nothing
        Me.TeltanorCommandButton7.EnabledImage = Nothing
        Me.TeltanorCommandButton7.EnabledImageFileName = Nothing
        Me.TeltanorCommandButton7.HighlightColor = System.Drawing.Color.Blue
        Me.TeltanorCommandButton7.HighlightOnMouseHover = True
        Me.TeltanorCommandButton7.HighlightPattern = System.Drawing.Drawing2D.DashStyle.DashDotDot
        Me.TeltanorCommandButton7.HighlightRectOffset = 5
        Me.TeltanorCommandButton7.HighlightWidth = 1.0!
        Me.TeltanorCommandButton7.Location = New System.Drawing.Point(520, 107)
        Me.TeltanorCommandButton7.Name = "TeltanorCommandButton7"
        Me.TeltanorCommandButton7.Size = New System.Drawing.Size(75, 23)
        Me.TeltanorCommandButton7.TabIndex = 11
        Me.TeltanorCommandButton7.Text = "TeltanorCommandButton7"
        Me.TeltanorCommandButton7.UseVisualStyleBackColor = True
        '
        'TeltanorDateTimePicker1
        '
        Me.TeltanorDateTimePicker1.AssociateLabel = Nothing
        Me.TeltanorDateTimePicker1.AssociateLabelAutoSize = False
        Me.TeltanorDateTimePicker1.AssociateLabelHighlightOnFocus = False
        Me.TeltanorDateTimePicker1.AssociateLabelPadding = 0
        Me.TeltanorDateTimePicker1.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.QLabelPositionLeft
        Me.TeltanorDateTimePicker1.AssociateLabelText = Nothing
        Me.TeltanorDateTimePicker1.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.TeltanorDateTimePicker1.CustomFormat = "MM/dd/yyyy"
        Me.TeltanorDateTimePicker1.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.QDateInvalidDontset
        Me.TeltanorDateTimePicker1.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.QFFullForm
        Me.TeltanorDateTimePicker1.Editable = True
        Me.TeltanorDateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TeltanorDateTimePicker1.HasAssociateLabel = False
        Me.TeltanorDateTimePicker1.Location = New System.Drawing.Point(121, 119)
        Me.TeltanorDateTimePicker1.Name = "TeltanorDateTimePicker1"
        Me.TeltanorDateTimePicker1.Size = New System.Drawing.Size(200, 20)
        Me.TeltanorDateTimePicker1.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.QDP_Custom
        Me.TeltanorDateTimePicker1.TabIndex = 12
        Me.TeltanorDateTimePicker1.Value = New Date(1899, 12, 31, 0, 0, 0, 0)
        '
        'frmTest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(652, 361)
        Me.Controls.Add(Me.TeltanorCommandButton7)
        Me.Controls.Add(Me.TeltanorDateTimePicker1)
        Me.Controls.Add(Me.StatusStrip2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.TeltanorCommandButton6)
        Me.Controls.Add(Me.TeltanorCommandButton5)
        Me.Controls.Add(Me.TeltanorCommandButton4)
        Me.Controls.Add(Me.TeltanorCommandButton3)
        Me.Controls.Add(Me.TeltanorCommandButton2)
        Me.Controls.Add(Me.TeltanorCommandButton1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmTest"
        Me.Text = "frmTest"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TeltanorCommandButton1 As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents TeltanorCommandButton2 As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents TeltanorCommandButton3 As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents TeltanorCommandButton4 As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents TeltanorCommandButton5 As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents TeltanorCommandButton6 As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusStrip2 As System.Windows.Forms.StatusStrip
    Friend WithEvents TeltanorCommandButton7 As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents TeltanorDateTimePicker1 As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker
End Class
