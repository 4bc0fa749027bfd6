''' <summary>
''' Loads one batch by district, year and batch number and lets the user edit only its date-limit
''' flag and two due dates, and only when the batch kind is "X". The constructor calls GetXBatch at
''' once, which searches the server for that single batch, fills the labels and keeps the record in
''' _CurrBatch. Toolbar clicks and function keys all go through cmdCentral by button name. Return
''' runs cmdSave, which checks the dates, copies them into _CurrBatch and calls ChangeXBatch.
''' ChangeXBatch sends one fixed-layout "Q" update string over the socket proxy, reports the
''' outcome, reloads the batch and has the main form refresh its grid rows.
''' </summary>
Public Class dlgChangeXBatch
    Private Enum Program_Modes
        Inspect
        ChangeRecord
        ChangeState
        Add
        Delete
        Search
    End Enum
    Private Enum State_Change
        None
        CloseBatch
        ReopenClosedBatch
        AuditBatch
        ReleaseBatch
        ReopenAuditBatch
        ReholdBatch
        VoidBatch
        UnvoidBatch
        VoidAll
    End Enum

    '-- define variables declared here
    Dim _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager
    Dim lngRecPosition As Long
    Dim recCount As Integer

    ''' <summary>
    ''' Record filled by GetXBatch. It is set to Nothing when the search finds no batch, and cmdSave
    ''' writes the edited flag and dates into it before sending.
    ''' </summary>
    Private _CurrBatch As TELTANORSystem.Databases.GLDSYS.BATCH
    ''' <summary>
    ''' Batch number used as both the begin and end of the search range in GetXBatch. It is replaced
    ''' by the found record's No, or by "" when nothing is found.
    ''' </summary>
    Private _CurrBatchNumber As String
    Private _CurrYrNo As String


    Dim District As String


    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' The keys are stored before GetXBatch runs because the search reads them. This runs before
    ''' Load, so _SSManager is still Nothing and DisplayStatus shows nothing until the form has
    ''' loaded.
    ''' </summary>
    Public Sub New(ByVal DiNo As String, ByVal BatchNo As String, ByVal YrNo As String)
        Me.New()
        District = DiNo
        _CurrBatchNumber = BatchNo
        _CurrYrNo = YrNo
        GetXBatch()
    End Sub


    ''' <summary>
    ''' Re-entry guard for the Return command. cmdSave and ChangeXBatch call DoEvents, which can
    ''' process another click or F2 while a save is still running.
    ''' </summary>
    Dim bolClick As Boolean

    ''' <summary>
    ''' Dispatches on the tool strip item's Name, so renaming a button in the designer silently
    ''' stops its command from running.
    ''' </summary>
    Private Sub cmdCentral(ByVal strCommandName As String)
        'this changes the way the buttons work


        If Not bolClick Then
            Select Case strCommandName
                Case "tsbReturn" ' in case of Ok Button
                    bolClick = True
                    cmdSave("Return")

                    ' The dialog closes only when the save left lngReturnStat at 3. In any other
                    ' case, such as the missing-date check returning early with 0, the guard is
                    ' reset and the form stays open for correction.
                    If lngReturnStat <> 3 Then

                        bolClick = False
                        Exit Sub
                    End If
                    Me.Close()

                Case "tsbCancel"
                    Me.Close()
                Case "tsbPrintScreen" ' print screen
                    TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter.PrintForm(Me, True, True)
                ' Resets only the editable inputs. The labels, _CurrBatch and the Return button
                ' keep their state, so saving after a clear sends "N" and the cleared dates.
                Case "tsbClearScreen" ' clear screen
                    qchkApplyDateLimits.Checked = False
                    qdpXDueDateClosed.ClearDate()
                    qdpXDueDateLast.ClearDate()
            End Select

            If strCommandName = "tsbReturn" Then
                bolClick = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' strMode only selects where a server failure (lngReturnStat 4) is reported: "Stay" reports on
    ''' this dialog, and any other value, including the "Return" passed by cmdCentral, reports on
    ''' the main form.
    ''' </summary>
    Private Sub cmdSave(ByVal strMode As String)
        'save
        Dim ChgState As State_Change

        lngReturnStat = 0

        If qchkApplyDateLimits.Checked = True Then
            ' Example: limits checked with both pickers empty shows the message and returns before
            ' anything is sent, leaving lngReturnStat at 0.
            If isZeroDate(qdpXDueDateClosed.DateOnScreen) AndAlso isZeroDate(qdpXDueDateLast.DateOnScreen) Then
                'date fields on change x batch screen are optional.
                DisplayStatus("At least one date must be entered if date limits are to be applied.")
                Exit Sub
            End If
        End If

        ' The only state value this dialog passes is None, so the update sends the batch's current
        ' Kind and Status unchanged.
        ChgState = State_Change.None
        With _CurrBatch

            .XDateCtl = BooleanToHPYesNo(qchkApplyDateLimits.Checked, False)
            .XDueDateClosed = qdpXDueDateClosed.DateOnScreen
            .XDueDateLast = qdpXDueDateLast.DateOnScreen

            ' Passing the record's own No selects the single-batch branch of ChangeXBatch.
            ChangeXBatch(ChgState, .No)

        End With

        ' This check runs after ChangeXBatch has already sent the update, so the message box
        ' reports only that _BatchData is absent, not that the send failed.
        If _BatchData IsNot Nothing Then

            'Make sure that screen updates come through 
            Try
                System.Windows.Forms.Application.DoEvents()

                If strMode = "Stay" Then
                    If lngReturnStat = 4 Then
                        'show status
                        DisplayStatus("Add failed. " & strServerReturnMsg)
                    End If
                Else
                    If lngReturnStat = 4 Then
                        EntryPoint._mainForm.DisplayStatus("Add failed. " & strServerReturnMsg)
                    End If
                End If

                TELTANORSystem.TELTANORNetBase.TELTANORGlobal.CloseProgress()
            Catch ex As Exception

            End Try
        Else

            MsgBox("Error Adding Batch", MsgBoxStyle.Exclamation)
            DisplayStatus("No batch record added") 'display that status was not saved
            TELTANORSystem.TELTANORNetBase.TELTANORGlobal.CloseProgress()
        End If
        System.Windows.Forms.Application.DoEvents()


    End Sub

    ''' <summary>
    ''' Any exception from the status strip is swallowed, so a status message can be lost without
    ''' notice.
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
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub dlgChangeXBatch_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        qchkApplyDateLimits.Focus()
    End Sub
    ''' <summary>
    ''' The status strip manager exists only from this point, and DisplayStatus does nothing before
    ''' it.
    ''' </summary>
    Private Sub dlgChangeXBatch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        _SSManager = New TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, True, True, True, True, True, True, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORStatusStripMode.SDIChildForms, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.EditMode)

        _SSManager.DataAccessModePanel.Visible = True

        SetupIcons()

    End Sub
    ''' <summary>
    ''' The shortcut keys shown in the tooltips match the keys handled in dlgChangeXBatch_KeyUp.
    ''' </summary>
    Private Sub SetupIcons()
        tsbReturn.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoRETURN16").ToBitmap()
        tsbReturn.ToolTipText = "Save and Close Window [F2]"

        tsbCancel.ToolTipText = "Cancel [F12]"
        tsbCancel.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoCANCEL16").ToBitmap()

        tsbClearScreen.ToolTipText = "Clear Screen [Ctrl+F1]"
        tsbClearScreen.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap()

        tsbPrintScreen.ToolTipText = "Print Screen [F11]"
        tsbPrintScreen.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap()

    End Sub
    Private Sub ToolStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked
        cmdCentral(e.ClickedItem.Name)
    End Sub

    ''' <summary>
    ''' KeyPreview is set on the form, so these keys work whichever child control has focus. F1
    ''' without Ctrl does nothing, and F2 saves only while Return is enabled.
    ''' </summary>
    Private Sub dlgChangeXBatch_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp

        If e.KeyCode = Windows.Forms.Keys.F2 AndAlso tsbReturn.Enabled Then
            'command button 1
            cmdCentral("tsbReturn")

        ElseIf e.KeyCode = Windows.Forms.Keys.F12 Then
            cmdCentral("tsbCancel")
        ElseIf e.KeyCode = Windows.Forms.Keys.F11 Then
            cmdCentral("tsbPrintScreen")
        ElseIf e.Control = True AndAlso e.KeyCode = Windows.Forms.Keys.F1 Then
            cmdCentral("tsbClearScreen")
        End If

    End Sub
    ' Not wired to tsbReturn.Click: ToolStrip1_ItemClicked already saves on that click.
    Private Sub tsbReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        cmdCentral("tsbReturn")
    End Sub
    ''' <summary>
    ''' Builds one request string from _CurrBatch plus the on-screen flag and dates. When BatchNo is
    ''' "", nothing is sent and no status is shown.
    ''' </summary>
    Private Sub ChangeXBatch(ByVal StateMode As State_Change, Optional ByVal BatchNo As String = "")
        'sends VB20 MESSAGE To save data

        Dim HoldBatchNo As String
        Dim SendBatchString As String
        Dim HoldFunc As String
        Dim SingleUpdate As Boolean

        SingleUpdate = (BatchNo <> "")

        HoldBatchNo = BatchNo

        With _CurrBatch
            SendBatchString = ""
            HoldFunc = "Q"

            If BatchNo <> "" Then 'Single batch update

                ' Layout: "Q", a space, then DiNo, YrNo, the batch number, Kind and Status as
                ' stored. After these come OverrideDd at length 1 and Desc at length 30, both
                ' space-padded by GetFixedLengthString, then a Y/N flag and two CCYYMMDD dates.
                ' The flag and dates come from the controls, not from _CurrBatch.
                SendBatchString = HoldFunc & " " & .DiNo & .YrNo & BatchNo
                SendBatchString &= .Kind
                SendBatchString &= .Status
                SendBatchString &= TELTANORSystem.TELTANORNetBase.CoreRoutines.GetFixedLengthString(.OverrideDd, 1, " "c, True)
                SendBatchString &= TELTANORSystem.TELTANORNetBase.CoreRoutines.GetFixedLengthString(.Desc, 30, " "c, True)
                If qchkApplyDateLimits.Checked = True Then
                    SendBatchString &= "Y"
                Else
                    SendBatchString &= "N"
                End If

                SendBatchString &= modGlobal.getCCYYMMDDStringFromDate(qdpXDueDateClosed.DateOnScreen)
                SendBatchString &= modGlobal.getCCYYMMDDStringFromDate(qdpXDueDateLast.DateOnScreen)

                Dim NewBatchString As String = ""
                If SingleUpdate Then
                    Dim BO As New InfoBatches
                    BO.Update(EntryPoint._MySocketProxy, HoldFunc, SendBatchString)
                    ' Success is judged only by the first result having a non-Nothing
                    ' OrigBatchStatus. With no results, NewBatchString stays "" and the status
                    ' line is blanked.
                    If BO.UpdateResults.Length > 0 AndAlso BO.UpdateResults(0).OrigBatchStatus IsNot Nothing Then
                        NewBatchString = "Batch " & BO.UpdateResults(0).BatchNumber & " successfully updated"
                        _BatchData.UpdateResults = BO.UpdateResults
                        _BatchData.UpdateGrid()
                    End If


                Else ' multiple updates
                    _BatchData.Update(EntryPoint._MySocketProxy, HoldFunc, SendBatchString)
                    ' More than one successful result produces a generic message, and exactly one
                    ' names the batch.
                    If _BatchData.UpdateResults.Length > 1 AndAlso _BatchData.UpdateResults(0).OrigBatchStatus IsNot Nothing Then

                        'successful update
                        NewBatchString = "Batches updated "
                    ElseIf _BatchData.UpdateResults.Length > 0 AndAlso _BatchData.UpdateResults(0).OrigBatchStatus IsNot Nothing Then
                        NewBatchString = "Batch " & _BatchData.UpdateResults(0).BatchNumber & " successfully updated)"
                    End If
                End If
                DisplayStatus(NewBatchString)

                ' After a single update, the batch is re-read from the server, which replaces
                ' _CurrBatch. The With block keeps using the reference it started with.
                If HoldBatchNo <> "" Then 'not going to the next multibatch- reload here
                    GetXBatch()
                    'when we update from master screen, synch occurs with the server side 
                    EntryPoint._mainForm.GetBatchGridRow(BatchNo, True, True)
                Else
                    If _BatchData.UpdateResults.Length > 0 Then
                        ' Refreshes the main grid row of every returned batch. The third argument
                        ' is True only for the first row.
                        For intX As Integer = 0 To UBound(_BatchData.UpdateResults)

                            BatchNo = _BatchData.UpdateResults(intX).BatchNumber
                            EntryPoint._mainForm.GetBatchGridRow(BatchNo, True, (intX = 0))

                        Next

                    End If

                End If


                ' Repeated because GetXBatch and the grid refresh run between the two calls.
                DisplayStatus(NewBatchString)
            End If
        End With


    End Sub
    'Revised on 09/22/2008 for reading the relevant Batches
    Private Sub GetXBatch()


        Dim strStatusText As String = ""
        Dim bo As New InfoBatches

        ' Begin and end are both set to the same batch number, and every other criterion is a
        ' single blank, so at most one batch is expected. DiArray is 100 spaces.
        bo.IsSpecificSearch = False
        Dim searchParms As InfoBatches.BatchSearchParms = bo.SearchParms
        With searchParms
            .District = District
            .DiArray = Space(100)

            .Year = _CurrYrNo
            .BatchBegin = _CurrBatchNumber
            .BatchEnd = _CurrBatchNumber
            .Description = " "
            .Type = " "
            .Status = " "
            .DateOpenedBegin = " "
            .DateOpenedEnd = " "
            .DateClosedBegin = " "
            .DateClosedEnd = " "
            .DateHeldBegin = " "
            .DateHeldEnd = " "
            .DateReleasedBegin = " "
            .DateReleasedEnd = " "
            .DatePaidBegin = " "
            .DatePaidEnd = " "
            .AuditId = " "
            .OverrideDD = " "
        End With ' searchParms
        bo.SearchParms = searchParms

        bo.Search(EntryPoint._MySocketProxy, "02", "05")

        ' A missing batch is also detected by an empty No on the first result. It disables the
        ' date group and Return, so F2 cannot save a Nothing batch.
        If bo Is Nothing OrElse bo._SearchData Is Nothing OrElse bo._SearchData.Length = 0 OrElse String.IsNullOrEmpty(bo._SearchData(0).APBatch.No) Then

            qlXType.Text = ""
            qlXStatus.Text = "BATCH NOT FOUND"
            qlXBatchDescription.Text = ""
            qchkApplyDateLimits.Checked = False
            qdpXDueDateClosed.ClearDate()
            qdpXDueDateLast.ClearDate()


            grpXDueDate.Enabled = False

            _CurrBatch = Nothing
            _CurrBatchNumber = ""
            tsbReturn.Enabled = False
        Else
            Try
                Dim foundBatch As TELTANORSystem.Databases.GLDSYS.BATCH = bo._SearchData(0).APBatch
                With foundBatch
                    ' Batches of any kind other than "X" are still shown and kept in _CurrBatch,
                    ' but their date fields are cleared and locked, and Return is disabled.
                    If .Kind <> "X" Then
                        qchkApplyDateLimits.Checked = False
                        qdpXDueDateClosed.ClearDate()
                        qdpXDueDateLast.ClearDate()


                        grpXDueDate.Enabled = False
                        tsbReturn.Enabled = False
                    Else

                        ' The stored Y/N-style flag is converted back to the checkbox state, which
                        ' is the reverse of the conversion in cmdSave.
                        qchkApplyDateLimits.Checked = HPYesNoToBoolean(.XDateCtl)

                        qdpXDueDateClosed.ClearDate()
                        qdpXDueDateLast.ClearDate()

                        qdpXDueDateClosed.Value = .XDueDateClosed
                        qdpXDueDateLast.Value = .XDueDateLast

                        grpXDueDate.Enabled = True
                        qchkApplyDateLimits.Focus()
                        tsbReturn.Enabled = True
                    End If
                    _CurrBatch = foundBatch
                    'save current batch and batch number
                    _CurrBatchNumber = .No

                    'getting batch status from central class
                    strStatusText = EntryPoint._mainForm.GetStatusTextFromCode(Trim(.Status))
                    qlDi.Text = .DiNo

                    qlBatchNo.Text = .No
                    qlXType.Text = .Kind
                    qlXStatus.Text = strStatusText
                    qlXBatchDescription.Text = Trim(.Desc)
                    System.Windows.Forms.Application.DoEvents()
                End With
            Catch ex As Exception
            End Try


        End If

        ' Runs on every path, including not-found and caught exceptions, so the progress display
        ' is always closed after a search.
        TELTANORSystem.TELTANORNetBase.TELTANORGlobal.CloseProgress()
    End Sub

    Private Sub dlgChangeXBatch_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.BringToFront()
    End Sub

    Private Sub tsbClearScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClearScreen.Click
        cmdCentral("tsbClearScreen")
    End Sub
End Class
