' Stand-in for the vendor framework TELTANORSystem (not the vendor's code): the status strips at the
' bottom of a form, written from how AP Batch Maintenance's forms use them.
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

Namespace TELTANORNetBase

    ''' <summary>
    ''' Puts two status strips at the bottom of a form: the upper one holds the status message, the
    ''' lower one the user-security text and the data-access-mode panel. The strips live on the form
    ''' (found by name), so every manager of a form, and the Shared calls, share them.
    ''' </summary>
    Public Class TELTANORStatusStripManager

        Private Const UpperStripName As String = "TELTANORStandardUpperStatusStrip"
        Private Const LowerStripName As String = "TELTANORStandardLowerStatusStrip"
        Private Const MessageLabelName As String = "TELTANORStatusMessage"
        Private Const UsersecLabelName As String = "TELTANORUsersecString"
        Private Const ModePanelName As String = "TELTANORDataAccessMode"

        Private ReadOnly _form As Form

        Public Sub New(ByVal form As Form,
                       Optional ByVal mode As TELTANORStatusStripMode = TELTANORStatusStripMode.TopLevelForm,
                       Optional ByVal dataMode As DATA_FORM_MODE = DATA_FORM_MODE.ModeDisplay)
            _form = form
            EnsureStrips(form, dataMode)
        End Sub

        ''' <summary>Makes sure the strips are on the form and shows them. The flags change nothing.</summary>
        Public Sub SetUpStatusStrips(ByVal b1 As Boolean, ByVal b2 As Boolean, ByVal b3 As Boolean,
                                     ByVal b4 As Boolean, ByVal b5 As Boolean, ByVal b6 As Boolean,
                                     ByVal b7 As Boolean, ByVal b8 As Boolean, ByVal b9 As Boolean,
                                     ByVal mode As TELTANORStatusStripMode, ByVal dataMode As DATA_FORM_MODE)
            SetUpStatusStrips(_form, mode, dataMode)
        End Sub

        Public Shared Sub SetUpStatusStrips(ByVal form As Form, ByVal mode As TELTANORStatusStripMode,
                                            ByVal dataMode As DATA_FORM_MODE)
            EnsureStrips(form, dataMode)
            form.Controls(UpperStripName).Visible = True
            form.Controls(LowerStripName).Visible = True
            ModePanel(form).Text = ModeText(dataMode)
        End Sub

        ''' <summary>The panel in the lower strip that shows the data-access mode.</summary>
        Public ReadOnly Property DataAccessModePanel As ToolStripStatusLabel
            Get
                Return ModePanel(_form)
            End Get
        End Property

        Public Sub setStatusMessage(ByVal msg As String)
            setStatusMessage(_form, msg)
        End Sub

        Public Shared Sub setStatusMessage(ByVal form As Form, ByVal msg As String)
            EnsureStrips(form, DATA_FORM_MODE.ModeDisplay)
            Item(form, UpperStripName, MessageLabelName).Text = msg
        End Sub

        Public Sub clearStatusMessage()
            setStatusMessage(_form, "")
        End Sub

        Public Sub setUsersecString(ByVal s As String)
            setUsersecString(_form, s)
        End Sub

        Public Shared Sub setUsersecString(ByVal form As Form, ByVal s As String)
            EnsureStrips(form, DATA_FORM_MODE.ModeDisplay)
            Item(form, LowerStripName, UsersecLabelName).Text = s
        End Sub

        ''' <summary>The message now shown in the form's upper strip ("" if it has none).</summary>
        Public Shared Function GetStatusMessage(ByVal form As Form) As String
            If form.Controls(UpperStripName) Is Nothing Then Return ""
            Return Item(form, UpperStripName, MessageLabelName).Text
        End Function

        Private Shared Function ModePanel(ByVal form As Form) As ToolStripStatusLabel
            Return Item(form, LowerStripName, ModePanelName)
        End Function

        Private Shared Function Item(ByVal form As Form, ByVal stripName As String, ByVal itemName As String) As ToolStripStatusLabel
            Return CType(CType(form.Controls(stripName), StatusStrip).Items(itemName), ToolStripStatusLabel)
        End Function

        Private Shared Function ModeText(ByVal dataMode As DATA_FORM_MODE) As String
            Select Case dataMode
                Case DATA_FORM_MODE.SINGLE_ADD_MODE, DATA_FORM_MODE.QAdd
                    Return "Add Mode"
                Case DATA_FORM_MODE.EditMode, DATA_FORM_MODE.QUpdate
                    Return "Edit Mode"
                Case Else
                    Return "Display Mode"
            End Select
        End Function

        ''' <summary>Adds the two strips to the form unless it has them already.</summary>
        Private Shared Sub EnsureStrips(ByVal form As Form, ByVal dataMode As DATA_FORM_MODE)
            Dim hasUpper As Boolean = form.Controls(UpperStripName) IsNot Nothing
            Dim hasLower As Boolean = form.Controls(LowerStripName) IsNot Nothing
            If hasUpper AndAlso hasLower Then Return

            ' Docking goes from the last control added to the first, so the lower strip, added
            ' second, takes the bottom edge and the upper one sits just above it.
            form.SuspendLayout()
            If Not hasUpper Then
                Dim upper As New StatusStrip With {.Name = UpperStripName, .Dock = DockStyle.Bottom, .SizingGrip = False,
                                                .MinimumSize = New Size(0, 22)}
                upper.Items.Add(New ToolStripStatusLabel With {
                    .Name = MessageLabelName, .Spring = True, .TextAlign = ContentAlignment.MiddleLeft})
                form.Controls.Add(upper)
            End If
            If Not hasLower Then
                Dim lower As New StatusStrip With {.Name = LowerStripName, .Dock = DockStyle.Bottom,
                                                .MinimumSize = New Size(0, 22)}
                lower.Items.Add(New ToolStripStatusLabel With {
                    .Name = UsersecLabelName, .Spring = True, .TextAlign = ContentAlignment.MiddleLeft})
                lower.Items.Add(New ToolStripStatusLabel With {
                    .Name = ModePanelName, .Text = ModeText(dataMode),
                    .BorderSides = ToolStripStatusLabelBorderSides.Left})
                form.Controls.Add(lower)
            End If
            form.ResumeLayout()
            ' Mono does not lay out strips added to an AutoSize form; one layout with AutoSize off does.
            If form.AutoSize Then
                form.AutoSize = False
                form.PerformLayout()
                form.AutoSize = True
            End If
        End Sub

    End Class

End Namespace
