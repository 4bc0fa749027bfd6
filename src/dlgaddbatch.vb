' Adds one batch for the chosen district and the user's year. Toolbar clicks and function keys all
' go through cmdCentral. It checks the batch number, the description and the due date limits, then
' calls cmdSave, which builds a fixed-width request string from the form and sends it through
' _BatchData.Add. cmdCentral then reads lngReturnStat to decide whether to close, reset for
' another entry, or stay as it is. On load and on every district change, ValidateDistrict checks
' the batch environment and the odometer option, which decide whether saving and typed batch
' numbers are allowed.
Option Explicit On

Imports System.Windows.Forms
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls

Public Class dlgAddBatch
  ''' <summary>
  ''' Created in the Load handler; only DisplayStatus checks it for Nothing, so other callers rely
  ''' on Load having run.
  ''' </summary>
  Private _SSManager As TELTANORStatusStripManager
  Private lngRecPosition As Long
  Private recCount As Integer

  ''' <summary>
  ''' _showRevolving (from the APDCTL flag) decides whether the due date controls are visible, and
  ''' _enableRevolving (from the BCUPDT flag) decides whether they can be used. Date limits are
  ''' checked and sent only when both are true.
  ''' </summary>
  Private _showRevolving As Boolean
  Private _enableRevolving As Boolean

  ''' <summary>
  ''' The caller sets these bounds. minBatch also picks the "A"/"B" prefix in cmdSave and the
  ''' "BD"/"BS" odometer key. A value of 9000 turns on the short-entry offset in
  ''' qtbBatch_Validating.
  ''' </summary>
  Public minBatch As Long
  Public maxBatch As Long
  ''' <summary>
  ''' Updated on each district change, so Save-and-stay can restore the same district after clearing
  ''' the form.
  ''' </summary>
  Public districtIdx As Integer
  Private Sub cmdCentral(ByVal strCommandName As String)
    ' A Static local in an instance method is kept per dialog across calls. It blocks re-entry
    ' while a command is running, for example when a key is pressed again during the DoEvents
    ' calls in cmdSave. Every path that gets past this check clears it again before leaving.
    Static SemaphoreFlag As Boolean

    If SemaphoreFlag = True Then
      Exit Sub
    Else
      SemaphoreFlag = True
    End If

    Dim booInvalidBatch As Boolean
    Dim booOutOfRange As Boolean
    Dim booMissingDesc As Boolean
    Dim booNoDueDates As Boolean
    Dim errorMsg As System.Text.StringBuilder


    ' Only the two save commands are validated; cancel, print and clear run without checks.
    If (strCommandName = "tsbReturn" Or strCommandName = "tsbSave") Then
      If Not CoreRoutines.BlankStringValue(qtbBatch.Text) Then
        ' Text that is not a number, such as pasted "12a", counts as out of range.
        If Not IsNumeric(qtbBatch.Text) OrElse (CLng(qtbBatch.Text) < minBatch Or CLng(qtbBatch.Text) > maxBatch) Then
          booOutOfRange = True
        Else
          ' Left-pads the accepted number to four digits, e.g. "7" becomes Right("00007", 4) =
          ' "0007".
          qtbBatch.Text = Microsoft.VisualBasic.Right("0000" & qtbBatch.Text, 4)
        End If
      Else
        ' A blank batch box counts as an error only while it is enabled. When ValidateDistrict
        ' disables it (odometer in use), a blank number is expected.
        If qtbBatch.Enabled = True Then
          booInvalidBatch = True
        End If
      End If
      If (CoreRoutines.BlankStringValue(qtbDescription.Text)) Then booMissingDesc = True
      ' A due date error needs revolving shown, enabled, "apply limits" ticked, and both dates
      ' still zero.
      If (_showRevolving = True) AndAlso (_enableRevolving = True) AndAlso
         (qchkApplyDateLimits.Checked = True) AndAlso (isZeroDate(qdpXDueDateClosed.DateOnScreen) = True) AndAlso
         (isZeroDate(qdpXDueDateLast.DateOnScreen) = True) Then
        booNoDueDates = True
      End If
      If booInvalidBatch = True Or booOutOfRange = True Or booMissingDesc = True Or booNoDueDates = True Then
        errorMsg = New System.Text.StringBuilder
        ' A missing number and an out-of-range number rule each other out, so at most one of these
        ' two messages appears.
        If booInvalidBatch = True Then
          errorMsg.AppendLine("Batch number required.")
        Else
          If booOutOfRange = True Then
            errorMsg.AppendLine("Batch must be between " & Microsoft.VisualBasic.Right("0000" & minBatch.ToString(), 4) _
                                 & " and " & maxBatch.ToString() & ".")
          End If
        End If
        If booMissingDesc = True Then errorMsg.AppendLine("Batch description required.")
        If booNoDueDates = True Then errorMsg.AppendLine("If controlling the Batch by Due Date, at least one date must be entered")
        ' The status strip gets the messages on one line, with each line break replaced by two
        ' spaces; the message box keeps the line breaks.
        _SSManager.setStatusMessage(errorMsg.ToString().Replace(Environment.NewLine, "  ").Trim())
        MsgBox(errorMsg.ToString(), vbInformation, "Validation Error")
        ' Cleared before the early exit because the normal reset at the end of the method is
        ' skipped.
        SemaphoreFlag = False
        ' Focus goes to the first field in error. A due date error on its own leaves focus where
        ' it was.
        If booInvalidBatch = True Or booOutOfRange = True Then
          qtbBatch.Focus()
        Else
          If booMissingDesc = True Then qtbDescription.Focus()
        End If
        Exit Sub
      End If
    End If

    Select Case strCommandName
      Case "tsbReturn"
        cmdSave("Return")
        ' lngReturnStat is set to 0 at the start of cmdSave, so a cmdSave that stops early also
        ' leaves the dialog open here.
        If lngReturnStat = 3 Then
          Me.Close()
        Else
          SemaphoreFlag = False
          Exit Sub
        End If
      Case "tsbSave"
        cmdSave("Stay")
        If lngReturnStat = 3 Then
          ' On success the form is reset for the next batch but stays on the same district. The
          ' date limit controls are not cleared.
          cboDistricts.SelectedIndex = districtIdx
          qtbBatch.Clear()
          qtbDescription.Clear()
          qchkOverrideDD.Checked = False
          If qtbBatch.Enabled = True Then
            qtbBatch.Focus()
          Else
            qtbDescription.Focus()
          End If
        Else
          SemaphoreFlag = False
          Exit Sub
        End If
      Case "tsbCancel"
        Me.Close()
      Case "tsbPrintScreen"
        TELTANORFormPrinter.PrintForm(Me, True, True)
      Case "tsbClearScreen"
        qtbBatch.Clear()
        qtbDescription.Clear()
        qchkOverrideDD.Checked = False
        qchkUsePaymentDueDates.Checked = False
        qchkApplyDateLimits.Checked = False
        qdpXDueDateClosed.ClearDate()
        qdpXDueDateLast.ClearDate()
    End Select
    SemaphoreFlag = False
  End Sub

  Private Sub cmdSave(ByVal strMode As String)
    Dim strPaidUnpaid As String


    ' Reset first so a stale status from an earlier save cannot look like success to cmdCentral.
    lngReturnStat = 0
    'double check date max values:
    If (_showRevolving = True) AndAlso (_enableRevolving = True) AndAlso
       (qchkApplyDateLimits.Checked = True) AndAlso (isZeroDate(qdpXDueDateClosed.DateOnScreen) = True) AndAlso
       (isZeroDate(qdpXDueDateLast.DateOnScreen) = True) Then
      ' This repeats cmdCentral's due date check, so cmdSave never sends an empty limit, whoever
      ' calls it.
      DisplayStatus("If applying date limits, at least one date must be entered")
      MessageBox.Show("If applying date limits, at least one date must be entered", "Add X Batch", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Exit Sub
    End If

    ' ReDim without Preserve throws away earlier entries. The array has indices 0 and 1, and only
    ' the upper one (UBound) is filled.
    ReDim _BatchData._AddBatches(1)
    ' District is the first two characters of the combo text.
    _BatchData._AddBatches(UBound(_BatchData._AddBatches)).District = Microsoft.VisualBasic.Left$(cboDistricts.Text, 2)
    ' Right-aligned in four characters; a validated number is already four digits.
    _BatchData._AddBatches(UBound(_BatchData._AddBatches)).BatchNumber = Microsoft.VisualBasic.Right$(Space(4) & qtbBatch.Text, 4)
    ' Padded with spaces or cut to exactly 30 characters, so the fields after it stay at fixed
    ' positions in the request string.
    _BatchData._AddBatches(UBound(_BatchData._AddBatches)).NewDescription = Microsoft.VisualBasic.Left$(qtbDescription.Text & Space(30), 30)
    _BatchData._AddBatches(UBound(_BatchData._AddBatches)).NewDDFlag = IIf(qchkOverrideDD.Checked = True, "Y", "N")
    If (_showRevolving = True) AndAlso (_enableRevolving = True) AndAlso (qchkApplyDateLimits.Checked = True) Then
      'revolving batches are enabled and we should apply the date limits
      _BatchData._AddBatches(UBound(_BatchData._AddBatches)).NewDueDateFlag = "Y"
      _BatchData._AddBatches(UBound(_BatchData._AddBatches)).NewDueDateLock = getCCYYMMDDStringFromDate(qdpXDueDateClosed.DateOnScreen)
      _BatchData._AddBatches(UBound(_BatchData._AddBatches)).NewDueDateLast = getCCYYMMDDStringFromDate(qdpXDueDateLast.DateOnScreen)
    Else
      'Note:  if revolving is not turned on, or the revolving data is not used by this user, then
      'the batch revolving data areas should not be touched, and let the server set them to the DD value.
      'so that data will be left as it was on the find and will cause no updates to the data
      _BatchData._AddBatches(UBound(_BatchData._AddBatches)).NewDueDateFlag = "N"
      ' When limits are off, zero dates are still encoded as CCYYMMDD so the request keeps its
      ' length.
      _BatchData._AddBatches(UBound(_BatchData._AddBatches)).NewDueDateLock = getCCYYMMDDStringFromDate(TELTANORDateTimePicker.ZERO_DATE)
      _BatchData._AddBatches(UBound(_BatchData._AddBatches)).NewDueDateLast = getCCYYMMDDStringFromDate(TELTANORDateTimePicker.ZERO_DATE)
    End If

    ' "A" when minBatch is 1, otherwise "B".
    strPaidUnpaid = IIf(minBatch = 1, "A", "B")

    Dim batchAddString As String
    ' Both layouts start with prefix, "X"/"S" flag, district, year, batch number, description and
    ' DD flag. Only non-QDBI servers also get the due date flag and the two dates.
    If EntryPoint._MySocketProxy.ServerDataType = "QDBI" Then
      'do NOT pass the revolving data to the CallAddBatches on a QDBI
      batchAddString = strPaidUnpaid & IIf(qchkUsePaymentDueDates.Visible = True And _
       qchkUsePaymentDueDates.Checked = True, "X", "S") & _
       _BatchData._AddBatches(UBound(_BatchData._AddBatches)).District & TELTANORClass.UserYear & _
       _BatchData._AddBatches(UBound(_BatchData._AddBatches)).BatchNumber & _
       _BatchData._AddBatches(UBound(_BatchData._AddBatches)).NewDescription & _
       _BatchData._AddBatches(UBound(_BatchData._AddBatches)).NewDDFlag
    Else
      batchAddString = strPaidUnpaid & IIf(qchkUsePaymentDueDates.Visible = True And _
       qchkUsePaymentDueDates.Checked = True, "X", "S") & _
       _BatchData._AddBatches(UBound(_BatchData._AddBatches)).District & TELTANORClass.UserYear & _
       _BatchData._AddBatches(UBound(_BatchData._AddBatches)).BatchNumber & _
       _BatchData._AddBatches(UBound(_BatchData._AddBatches)).NewDescription & _
       _BatchData._AddBatches(UBound(_BatchData._AddBatches)).NewDDFlag & _
       _BatchData._AddBatches(UBound(_BatchData._AddBatches)).NewDueDateFlag & _
       _BatchData._AddBatches(UBound(_BatchData._AddBatches)).NewDueDateLock & _
       _BatchData._AddBatches(UBound(_BatchData._AddBatches)).NewDueDateLast
    End If

    ' After the call, lngReturnStat 4 means the add failed, and strServerReturnMsg explains why.
    _BatchData.Add(EntryPoint._MySocketProxy, batchAddString)
    If _BatchData IsNot Nothing Then
      Try
        Application.DoEvents()

        ' For "Stay" the result goes to this dialog's status strip. For "Return" it goes to the
        ' main form, because this dialog is about to close.
        If strMode = "Stay" Then
          If lngReturnStat = 4 Then
            'THIS BATCH CANNOT BE OVERWRITTEN AND SO ADD IT FAILED
            _SSManager.setStatusMessage("Add failed. " & strServerReturnMsg)
          Else
            _SSManager.setStatusMessage("Added Batch Number " & strAddedBatchNumber)
          End If
        Else
          If lngReturnStat = 4 Then
            'THIS BATCH CANNOT BE OVERWRITTEN AND SO ADD IT FAILED
            EntryPoint._mainForm.DisplayStatus("Add failed. " & strServerReturnMsg)
          Else
            EntryPoint._mainForm.DisplayStatus("Added Batch Number " & strAddedBatchNumber)
          End If
        End If

        ' Any exception while reporting is discarded, which also skips CloseProgress.
        TELTANORGlobal.CloseProgress()
      Catch ex As Exception
      End Try
    Else
      MsgBox("Error Adding Batch", MsgBoxStyle.Exclamation)
      _SSManager.setStatusMessage("No batch record added")
      TELTANORGlobal.CloseProgress()
    End If
    Application.DoEvents()
  End Sub

  ''' <summary>
  ''' Status helper that does nothing if the strip manager is not yet built and swallows any error.
  ''' </summary>
  Private Sub DisplayStatus(ByVal statusMsg As String)
    Try
      If _SSManager IsNot Nothing Then
        _SSManager.setStatusMessage(statusMsg)
      End If
    Catch ex As Exception

    End Try
  End Sub

  Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Me.DialogResult = DialogResult.OK
    Me.Close()
  End Sub

  Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Me.DialogResult = Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub

  ''' <summary>
  ''' Focus goes to the batch number when it can be typed in, otherwise to the description.
  ''' </summary>
  Private Sub dlgAddBatch_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    If qtbBatch.Enabled = True Then
      qtbBatch.Focus()
    Else
      qtbDescription.Focus()
    End If
  End Sub

  Private Sub dlgAddBatch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    _SSManager = New TELTANORStatusStripManager(Me)
    ' Builds the status strips in single-add mode; the data access mode panel is then hidden.
    _SSManager.SetUpStatusStrips(True,
                                 True,
                                 True,
                                 True,
                                 True,
                                 True,
                                 True,
                                 True,
                                 True,
                                 TELTANOREnumerations.TELTANORStatusStripMode.ShowClickedData,
                                 TELTANOREnumerations.DATA_FORM_MODE.SINGLE_ADD_MODE)
    _SSManager.DataAccessModePanel.Visible = False

    ' The district list can be changed only if the user has the district flag and strTask starts
    ' with "1" or "2". With an empty strTask the control keeps its designer setting.
    If _UsersecBCUPDT.dist_flag = "Y" Then
      If strTask.Length >= 1 Then
        If strTask.Substring(0, 1) = "1" Then
          cboDistricts.Enabled = True

        ElseIf strTask.Substring(0, 1) = "2" Then
          cboDistricts.Enabled = True
        Else
          cboDistricts.Enabled = False
        End If
      End If
    Else
      cboDistricts.Enabled = False
    End If
    ' The due date controls start hidden, unticked and set to the zero date. The two security
    ' flags below then decide what to show.
    qchkUsePaymentDueDates.Visible = False
    qchkUsePaymentDueDates.Enabled = False
    qchkUsePaymentDueDates.Checked = False
    qchkApplyDateLimits.Checked = False
    qdpXDueDateClosed.ClearDate()
    qdpXDueDateLast.ClearDate()
    qdpXDueDateClosed.Value = TELTANORDateTimePicker.ZERO_DATE
    qdpXDueDateLast.Value = TELTANORDateTimePicker.ZERO_DATE

    _showRevolving = (_UsersecAPDCTL.Allow_Create_Non_Zero_Revolving_Batch = "Y")
    _enableRevolving = (_UsersecBCUPDT.Allow_Add_Non_Zero_Revolving_Batch = "Y")

    If _showRevolving = True Then
      'revolving batches this option is allowed
      qchkUsePaymentDueDates.Visible = True
      If _enableRevolving = True Then
        'and allowed to create them
        qchkUsePaymentDueDates.Enabled = True
        qdpXDueDateLast.Value = Now.Date
      End If
    End If

    ' Runs before the dialog appears, so the save buttons and the batch box reflect the starting
    ' district.
    ValidateDistrict()
    SetupIcons()
  End Sub

  Private Sub dlgAddBatch_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    'the shown event is after the form has repainted changes to the enabled status
    qdpXDueDateLast.ClearDate()
    ' Sets the revolving date controls from the visibility flag and the payment due date checkbox.
    ShowDue(_showRevolving, qchkUsePaymentDueDates.Checked)
  End Sub

  ''' <summary>
  ''' Toolbar images and tooltips. The keys named in the tooltips are handled in dlgAddBatch_KeyUp.
  ''' </summary>
  Private Sub SetupIcons()
    'Setup Toolbar Icons

    tsbReturn.Image = TELTANORGlobal.GetTELTANORIcon("icoRETURN16").ToBitmap
    tsbReturn.ToolTipText = "Save and Close Window [F2]"
    tsbSave.ToolTipText = "Save and Stay [F9]"

    tsbSave.Image = TELTANORGlobal.GetTELTANORIcon("icoFLOPPY16").ToBitmap
    tsbCancel.ToolTipText = "Cancel [F12]"
    tsbCancel.Image = TELTANORGlobal.GetTELTANORIcon("icoCANCEL16").ToBitmap
    tsbClearScreen.ToolTipText = "Clear Screen [Ctrl+F1]"
    tsbClearScreen.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap
    tsbPrintScreen.ToolTipText = "Print Screen [F11]"
    tsbPrintScreen.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

  End Sub
  Private Sub qtbBatch_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles qtbBatch.KeyPress
    ' Lets only digits and backspace through. Pasted text gets past this filter, which is why
    ' cmdCentral checks IsNumeric again.
    If Not IsNumeric(e.KeyChar) Then
      If e.KeyChar = Chr(Keys.Back) Then
        e.Handled = False
      Else
        e.Handled = True
      End If
    Else
      e.Handled = False
    End If
  End Sub

  ''' <summary>
  ''' The item name is passed as the command, so the Select Case in cmdCentral matches the toolbar
  ''' button names.
  ''' </summary>
  Private Sub ToolStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked
    cmdCentral(e.ClickedItem.Name)
  End Sub

  Private Sub cboDistricts_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboDistricts.SelectedValueChanged
    districtIdx = cboDistricts.SelectedIndex
    ValidateDistrict()
  End Sub

  ''' <summary>
  ''' Keyboard shortcuts are mapped to the same command names as the toolbar buttons.
  ''' </summary>
  Private Sub dlgAddBatch_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
    If e.KeyCode = Keys.F2 Then
      cmdCentral("tsbReturn")
    ElseIf e.KeyCode = Keys.F9 Then
      cmdCentral("tsbSave")
    ElseIf e.KeyCode = Keys.F12 Then
      cmdCentral("tsbCancel")
    ElseIf (e.Control = True AndAlso e.KeyCode = Keys.F1) Then
      cmdCentral("tsbClearScreen")
    ElseIf e.KeyCode = Keys.F11 Then
      cmdCentral("tsbPrintScreen")
    End If
  End Sub

  Private Sub ValidateDistrict()
    Dim environParms As InfoBatches.BatchEnvironmentData
    environParms = _BatchData.BatchEnvironmentParms
    ' Uses the first two characters of the selected item as the district code for the environment
    ' search.
    environParms.District = Mid$(cboDistricts.SelectedItem.ToString, 1, 2)
    environParms.Year = TELTANORClass.UserYear
    _BatchData.IsSpecificSearch = True
    _BatchData.BatchEnvironmentParms = environParms
    _BatchData.Search(EntryPoint._MySocketProxy, "02", "08")
    If _BatchData IsNot Nothing Then
      Try
        Application.DoEvents()
        ' Both save commands are enabled only when the server reports a batch environment for this
        ' district and year.
        tsbReturn.Enabled = _BatchData.booEnvironmentSet
        tsbSave.Enabled = _BatchData.booEnvironmentSet
        If _BatchData.booEnvironmentSet = False Then
          _SSManager.setStatusMessage("No batch environment set")
        Else
          _SSManager.clearStatusMessage()
        End If

        TELTANORGlobal.CloseProgress()

      Catch ex As Exception

      End Try
    Else
      MsgBox("No batch records found", MsgBoxStyle.Exclamation)
      EntryPoint._mainForm.DisplayStatus("No batch records found")
      TELTANORGlobal.CloseProgress()
    End If
    ' The odometer check runs only when the odometer flag is "N"; any other value disables typed
    ' batch numbers.
    If _UsersecBCUPDT.odometer_flag = "N" Then
      ' The program option key is the district plus "BCUPDT". When the option is on, an existing
      ' odometer makes the batch number read-only.
      EntryPoint._mainForm.GetProgramOption(Microsoft.VisualBasic.Left$(cboDistricts.Text, 2) & "BCUPDT")
      If EntryPoint._mainForm.booProgramOption = True Then
        If minBatch = 1 Then
          EntryPoint._mainForm.ValidateOdometer(Microsoft.VisualBasic.Left$(cboDistricts.Text, 2) & _
          TELTANORClass.UserYear & "BD")
        Else
          EntryPoint._mainForm.ValidateOdometer(Microsoft.VisualBasic.Left$(cboDistricts.Text, 2) & _
          TELTANORClass.UserYear & "BS")
        End If
        qtbBatch.Enabled = Not EntryPoint._mainForm.booOdometerExists
        qtbBatch.Editable = Not EntryPoint._mainForm.booOdometerExists
      Else
        qtbBatch.Enabled = True
        qtbBatch.Editable = True
      End If
    Else
      qtbBatch.Enabled = False
      qtbBatch.Editable = False
    End If
    ' Clears a disabled batch box so that no number typed earlier is sent.
    If qtbBatch.Enabled = False Then qtbBatch.Clear()
    Application.DoEvents()
  End Sub

  Private Sub qtbBatch_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles qtbBatch.Validating
    If Not CoreRoutines.BlankStringValue(qtbBatch.Text) Then
      If IsNumeric(qtbBatch.Text) Then
        Dim tempbatch As Integer = CInt(qtbBatch.Text)
        ' For the 9000 series, short entries are offset, e.g. "12" becomes 12 + 9000 = 9012 before
        ' the range check. "1012" is left as it is.
        If minBatch = 9000 Then
          If tempbatch < 1000 Then tempbatch = tempbatch + 9000
        End If
        ' Setting e.Cancel keeps focus in the box until the value is in range.
        If tempbatch < minBatch Or tempbatch > maxBatch Then
          e.Cancel = True
          Return
        End If
        ' Writes back the offset number with four digits, e.g. 9012 or "0045".
        qtbBatch.Text = Format(tempbatch, "0000")
      Else
        DisplayStatus("Batch number must be numeric")
        e.Cancel = True
      End If
    End If
  End Sub

  Private Sub qchkUsePaymentDueDates_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qchkUsePaymentDueDates.CheckedChanged
    ShowDue(_showRevolving, qchkUsePaymentDueDates.Checked)
  End Sub

  Private Sub ShowDue(ByVal show As Boolean, ByVal enable As Boolean)
    'Show or hide the revolving content
    If EntryPoint._MySocketProxy.ServerDataType = "QDBI" Then show = False : enable = False
    ' Hiding or disabling the controls also clears the tick and the dates, so cmdSave cannot send
    ' values the user no longer sees.
    If show = False OrElse enable = False Then
      qchkApplyDateLimits.Checked = False
      qdpXDueDateClosed.ClearDate()
      qdpXDueDateLast.ClearDate()
    End If
    qchkApplyDateLimits.Visible = show
    qchkApplyDateLimits.Enabled = enable
    qlXDueDateClosed.Visible = show
    qlXDueDateClosed.Enabled = enable
    qdpXDueDateClosed.Visible = show
    qdpXDueDateClosed.Enabled = enable
    qlXDueDateLast.Visible = show
    qlXDueDateLast.Enabled = enable
    qdpXDueDateLast.Visible = show
    qdpXDueDateLast.Enabled = enable
  End Sub

  Private Sub tsbClearScreen_Click(sender As Object, e As EventArgs) Handles tsbClearScreen.Click
    ' Runs the same clear command that a toolbar item click sends through ToolStrip1_ItemClicked.
    cmdCentral("tsbClearScreen")
  End Sub
End Class
