''' <summary>
''' The main window: the search panel finds a district's batches into qgBatchRecords, and tsBatch
''' acts on the selected rows or opens the dialogs. Its buttons follow the user's BCUPDT flags.
''' </summary>
Public Class frmMain

  Private _SSManager As TELTANORStatusStripManager
  Public booProgramOption As Boolean
  Public booOdometerExists As Boolean

#Region " Called by the other parts"

  ''' <summary>
  ''' Does nothing until frmMain_Load has created the status strip manager, so status messages sent
  ''' earlier are dropped.
  ''' </summary>
  Friend Sub DisplayStatus(ByVal strMessage As String)
    If _SSManager IsNot Nothing Then _SSManager.setStatusMessage(strMessage)
  End Sub

  ''' <summary>Sets booProgramOption from the settings kept at start: True when the option is "Y".</summary>
  Friend Sub GetProgramOption(ByVal strOption As String)
    ' Reset first, so a missing settings list or a missing entry reads as "not set". The loop does
    ' not stop at a match, so if a name repeats, the last entry wins. The comparison with "Y" is
    ' case-sensitive.
    booProgramOption = False
    If _ProgramSettings Is Nothing Then Exit Sub
    For Each entry As QSSXDSProxy.SettingsEntryNET In _ProgramSettings
      If entry.Name = strOption Then booProgramOption = (entry.Value = "Y")
    Next
  End Sub

  ''' <summary>Sets booOdometerExists: whether the server keeps the odometer (district, year, BD or BS).</summary>
  Friend Sub ValidateOdometer(ByVal strOdometerKey As String)
    _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
    ' Clears records cached by an earlier command so that Records(0) below can only come from this
    ' reply.
    _SCB.ResetRecords()
    ' Zeroed before sending, because the wait loop ends as soon as lngReturnStat is non-zero and a
    ' stale value would end it at once.
    lngReturnStat = 0
    _MySocketProxy.SendCommand(New ServerCommandInfo(_MySocketProxy.TaskInfo, "02", "04", "00", "Y", strOdometerKey))
    ' Keeps pumping messages until something else sets lngReturnStat, or until frmMain_FormClosing
    ' raises __ShuttingDown, so closing the window does not hang here.
    While lngReturnStat = 0 And Not __ShuttingDown
      Application.DoEvents()
    End While
    ' The odometer exists only when the status is 3 and a first record was cached.
    booOdometerExists = (lngReturnStat = 3 AndAlso _SCB.Records(0) IsNot Nothing)
  End Sub

  ''' <summary>
  ''' tsbStatus_Click and tsbSaveChanges_Click turn the grid's status text back into a code through
  ''' this function, so each text must stay distinct. An unknown code such as "X" shows as "X -
  ''' unknown".
  ''' </summary>
  Friend Function GetStatusTextFromCode(ByVal strCode As String) As String
    Select Case strCode
      Case "O" : Return "Open"
      Case "C" : Return "Closed"
      Case "H" : Return "Rel/Held for Audit"
      Case "R" : Return "Rel for Payment"
      Case "P" : Return "Paid"
      Case "V" : Return "Void"
      Case Else : Return strCode & " - unknown"
    End Select
  End Function

  ''' <summary>
  ''' Re-reads one batch of the found district with a second InfoBatches (not for the grid), puts
  ''' it into its row, and selects that row.
  ''' </summary>
  Friend Sub GetBatchGridRow(ByVal strBatchNo As String, ByVal booRefresh As Boolean, ByVal booSelect As Boolean)
    If _BatchData.SearchDataAsDataset Is Nothing OrElse _BatchData.SearchDataAsDataset.Tables("Table1") Is Nothing Then Exit Sub
    Dim dt As DataTable = _BatchData.SearchDataAsDataset.Tables("Table1")
    Dim drBatch As DataRow = Nothing
    For Each dr As DataRow In dt.Rows
      ' Matches on batch number only and keeps the first matching row.
      If dr("colBatch").ToString = strBatchNo Then drBatch = dr : Exit For
    Next
    If drBatch Is Nothing Then Exit Sub

    If booRefresh Then
      Dim bo As New InfoBatches
      bo._NotForGrid = True
      Dim searchParms As BatchSearchParms = _BatchData.SearchParms
      searchParms.District = drBatch("colDistrict").ToString
      searchParms.BatchBegin = strBatchNo
      searchParms.BatchEnd = strBatchNo
      bo.SearchParms = searchParms
      ' Because BatchBegin equals BatchEnd, the search returns just this batch of the row's
      ' district.
      bo.Search(_MySocketProxy, "02", "05")
      If bo.RecordCount > 0 Then
        For Each dc As DataColumn In dt.Columns
          ' Copies every column by name from the first result row, except colStateChanged and
          ' colServerMsg, which keep their local values.
          If dc.ColumnName <> "colStateChanged" And dc.ColumnName <> "colServerMsg" Then drBatch(dc) = bo.SearchDataAsDataset.Tables("Table1").Rows(0)(dc.ColumnName)
        Next
        ' AcceptChanges marks every row of the table Unchanged. Without it the refreshed row would
        ' count as Modified. With it, any edits not yet saved in other rows are no longer sent by
        ' tsbSaveChanges_Click.
        dt.AcceptChanges()
      End If
    End If

    If booSelect Then
      For Each gridRow As DataGridViewRow In qgBatchRecords.Rows
        ' Finds the grid row by DataRow identity, so the lookup still works after the grid has
        ' been sorted.
        If CType(gridRow.DataBoundItem, DataRowView).Row Is drBatch Then
          qgBatchRecords.ClearSelection()
          ' Setting CurrentCell moves the current row, which raises SelectionChanged and so
          ' refreshes the attachment count.
          qgBatchRecords.CurrentCell = gridRow.Cells("colBatch")
          gridRow.Selected = True
        End If
      Next
    End If
  End Sub

#End Region

#Region " Form"

  Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Me.Text = TELTANORGlobal.ApplicationFriendlyName
    _SSManager = New TELTANORStatusStripManager(Me)
    _SSManager.SetUpStatusStrips(True, True, True, True, True, True, True, True, True,
                                 TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORStatusStripMode.TopLevelForm,
                                 TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ModeDisplay)
    _SSManager.DataAccessModePanel.Visible = False
    _SSManager.setUsersecString(TELTANORClass.UserName)

    FillDistricts(cboDistricts, TELTANORClass.UserDiNo)
    ' The district can be changed only with dist_flag "Y" and a task starting with 1 or 2.
    ' Otherwise the combo stays on the user's own district.
    cboDistricts.Enabled = (_UsersecBCUPDT.dist_flag = "Y" AndAlso (strTask.StartsWith("1") OrElse strTask.StartsWith("2")))

    ' Each button is enabled only when its BCUPDT flag is exactly "Y"; any other value, including
    ' lowercase, disables it.
    With _UsersecBCUPDT
      tsbAdd.Enabled = (.add_batch_0000to8999 = "Y")
      tsbAdd9000.Enabled = (.add_batch_9000to9999 = "Y")
      tsbClose.Enabled = (.close_batch = "Y")
      tsbReopen.Enabled = (.reopen_batch = "Y")
      tsbAudit.Enabled = (.audit_batch = "Y")
      tsbRelease.Enabled = (.release_batch = "Y")
      tsbRehold.Enabled = (.rehold_batch = "Y")
      tsbVoid.Enabled = (.void_batch = "Y")
      tsbUnvoid.Enabled = (.unvoid_batch = "Y")
      tsbSaveChanges.Enabled = (.modify_batch_desc = "Y")
      tsbEnviron.Enabled = (.setup_batch = "Y")
    End With
    ' Run once at load so the Attachments button reflects module access before any search.
    RefreshAttachments()
    TELTANORGlobal.CloseProgress()
  End Sub

  Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
    ' Ends any wait loop polling __ShuttingDown, such as the one in ValidateOdometer.
    __ShuttingDown = True
    AttachmentsManager.Disconnect()
  End Sub

  ''' <summary>Lists the DISTRICT1 districts the user may change to in cbo and selects the district strDistrict.</summary>
  Friend Sub FillDistricts(ByVal cbo As ComboBox, ByVal strDistrict As String)
    cbo.Items.Clear()
    ' Only the districts the user may change to: CHGDIS holds "Y" at the district number's index.
    For Each strItem As String In QSSXDSProxy.MasterFileDictionary("DISTRICT1").Keys
      ' For example, key "05…" tests character 5 of the CHGDIS string. A key whose first two
      ' characters are not a number makes CInt throw.
      If EntryPoint._SecuritySettings(EntryPoint.CHGDIS).Chars(CInt(Microsoft.VisualBasic.Left(strItem, 2))) = "Y"c Then cbo.Items.Add(strItem)
    Next
    ' FindString matches by prefix. If no item starts with the two-character district, it returns
    ' -1 and the combo shows no selection.
    cbo.SelectedIndex = cbo.FindString(Microsoft.VisualBasic.Left(strDistrict, 2))
  End Sub

  ''' <summary>The X due dates are ZERO_DATE when a batch has none; they show as empty cells.</summary>
  Private Sub qgBatchRecords_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles qgBatchRecords.CellFormatting
    ' The type test skips DBNull cells, which getDateFromCCYYMMDDString produces for blank or
    ' invalid dates.
    If TypeOf e.Value Is Date AndAlso isZeroDate(e.Value) Then
      e.Value = ""
      e.FormattingApplied = True
    End If
  End Sub

#End Region

#Region " Find"

  Private Sub btnFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFind.Click
    ' The parameters are read, changed and assigned back at the end of the With block, keeping any
    ' other fields from the previous search.
    Dim searchParms As BatchSearchParms = _BatchData.SearchParms
    With searchParms
      .District = Microsoft.VisualBasic.Left(cboDistricts.Text, 2)
      .Year = TELTANORClass.UserYear
      ' Pads to four digits from the right: "7" becomes "0007", and "12345" becomes "2345". A
      ' blank box leaves that end of the range open.
      .BatchBegin = IIf(qtbBatchFrom.Text.Trim = "", "", Microsoft.VisualBasic.Right("0000" & qtbBatchFrom.Text.Trim, 4))
      .BatchEnd = IIf(qtbBatchTo.Text.Trim = "", "", Microsoft.VisualBasic.Right("0000" & qtbBatchTo.Text.Trim, 4))
      .DiArray = Space(100)
    End With
    _BatchData.SearchParms = searchParms
    ' The dialogs leave these set on the shared batch data.
    _BatchData.IsSpecificSearch = False
    _BatchData._NotForGrid = False

    frmWait.WaitMessage = "Searching for batches.."
    Dim waitForm As New frmWait
    waitForm.Show(Me)
    ' Refresh paints the wait form before the blocking Search call below keeps the UI thread busy.
    waitForm.Refresh()
    _BatchData.Search(_MySocketProxy, "02", "05")
    waitForm.Close()

    If _BatchData.RecordCount > 0 Then
      ' Unbinds the grid first, then binds it through _BatchBindingSource to Table1 of the new
      ' dataset.
      qgBatchRecords.DataSource = Nothing
      _BatchBindingSource.DataSource = _BatchData.SearchDataAsDataset
      _BatchBindingSource.DataMember = "Table1"
      qgBatchRecords.DataSource = _BatchBindingSource
      qgBatchRecords.Visible = True
      tsBatch.Visible = True
      DisplayStatus(_BatchData.RecordCount & " batches found")
    Else
      DisplayStatus("No records found")
    End If
    RefreshAttachments()
  End Sub

#End Region

#Region " tsBatch"

  Private Sub tsbAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbAdd.Click
    ' CLng throws if either range flag is not numeric.
    ShowAddBatch(CLng(_UsersecBCUPDT.batch_start_range), CLng(_UsersecBCUPDT.batch_end_range))
  End Sub

  Private Sub tsbAdd9000_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbAdd9000.Click
    ShowAddBatch(9000, 9999)
  End Sub

  Private Sub ShowAddBatch(ByVal lngMin As Long, ByVal lngMax As Long)
    Dim dlg As New dlgAddBatch
    ' For example, the title reads "Add Batch 9000-9999", or "0001-…" for a start of 1.
    dlg.Text = "Add Batch " & Format(lngMin, "0000") & "-" & Format(lngMax, "0000")
    dlg.minBatch = lngMin
    dlg.maxBatch = lngMax
    FillDistricts(dlg.cboDistricts, cboDistricts.Text)
    dlg.ShowDialog(Me)
  End Sub

  Private Sub tsbChangeXBatch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbChangeXBatch.Click
    ' Both the district and the batch come from the current row, not from the selection.
    If qgBatchRecords.CurrentRow Is Nothing Then Exit Sub
    Dim dlg As New dlgChangeXBatch(qgBatchRecords.CurrentRow.Cells("colDistrict").Value.ToString,
                                   qgBatchRecords.CurrentRow.Cells("colBatch").Value.ToString, TELTANORClass.UserYear)
    dlg.ShowDialog(Me)
  End Sub

  Private Sub tsbEnviron_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbEnviron.Click
    Dim dlg As New dlgSetBatchEnviron
    ' Set before the dialog opens, since this flag is shared module state.
    booFirstTimeLoad = True
    FillDistricts(dlg.cboDistricts, cboDistricts.Text)
    dlg.ShowDialog(Me)
  End Sub

  Private Sub tsbStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbClose.Click, tsbReopen.Click, tsbAudit.Click, tsbRelease.Click, tsbRehold.Click, tsbVoid.Click, tsbUnvoid.Click
    ' Release for Audit, Re-hold and Unvoid all send H, which the server reads by the batch's status,
    ' so each of them sends only the rows of its own from-status (Open or Closed, Rel for Payment, Void).
    Dim strAction As String = New Dictionary(Of Object, String) From {{tsbClose, "C"}, {tsbReopen, "O"}, {tsbAudit, "H"}, {tsbRelease, "R"}, {tsbRehold, "H"}, {tsbVoid, "V"}, {tsbUnvoid, "H"}}(sender)
    ' The status codes a row must have to be sent. Empty means every selected row is sent.
    Dim strFrom As String = If(sender Is tsbAudit, "OC", If(sender Is tsbRehold, "R", If(sender Is tsbUnvoid, "V", "")))
    Dim sbRecords As New System.Text.StringBuilder
    For Each gridRow As DataGridViewRow In qgBatchRecords.SelectedRows
      ' For example, with Audit ("OC"), a row showing "Closed" matches "C" and is sent, while a
      ' "Paid" row is skipped.
      If strFrom <> "" AndAlso Not Array.Exists(strFrom.ToCharArray, Function(c) GetStatusTextFromCode(c) = gridRow.Cells("colStatus").Value.ToString) Then Continue For
      ' Records are appended back to back with no separator: the action code, a space, the
      ' district, the search year and the batch number.
      sbRecords.Append(strAction & " " & gridRow.Cells("colDistrict").Value & _BatchData.SearchParms.Year & gridRow.Cells("colBatch").Value)
    Next
    ' Empty when nothing is selected, or when no selected row has the required from-status.
    If sbRecords.Length = 0 Then
      DisplayStatus("Select the batches first")
    Else
      _BatchData.Update(_MySocketProxy, strAction, sbRecords.ToString)
    End If
  End Sub

  ''' <summary>Sends an M record for each row whose description or override DD was edited.</summary>
  Private Sub tsbSaveChanges_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSaveChanges.Click
    ' Both EndEdit calls push a cell still being edited into its DataRow, so its RowState is
    ' Modified before the scan.
    qgBatchRecords.EndEdit()
    _BatchBindingSource.EndEdit()
    If _BatchData.SearchDataAsDataset Is Nothing OrElse _BatchData.SearchDataAsDataset.Tables("Table1") Is Nothing Then Exit Sub
    Dim sbRecords As New System.Text.StringBuilder
    For Each dr As DataRow In _BatchData.SearchDataAsDataset.Tables("Table1").Rows
      If dr.RowState = DataRowState.Modified Then
        ' "Standard" gives S, "Revolving" gives R and "Date Controlled" gives X. Any other text
        ' gives an index of -1, which Math.Max raises to 0, so it becomes S.
        Dim strKind As String = "SRX".Substring(Math.Max(0, Array.IndexOf(New String() {"Standard", "Revolving", "Date Controlled"}, dr("colType").ToString)), 1)
        ' Nothing when the text matches no code; Left(strStatus & " ", 1) then writes a space.
        Dim strStatus As String = Array.Find(New String() {"O", "C", "H", "R", "P", "V"}, Function(s) GetStatusTextFromCode(s) = dr("colStatus").ToString)
        ' The description is padded or cut to exactly 30 characters to keep the record
        ' fixed-width. colOverrideDD is appended unchanged.
        sbRecords.Append("M " & dr("colDistrict") & _BatchData.SearchParms.Year & dr("colBatch") & strKind & Microsoft.VisualBasic.Left(strStatus & " ", 1) &
                         dr("colOverrideDD") & Microsoft.VisualBasic.Left(dr("colDesc") & Space(30), 30))
      End If
    Next
    If sbRecords.Length = 0 Then
      DisplayStatus("No changes to save")
    Else
      _BatchData.Update(_MySocketProxy, "M", sbRecords.ToString)
    End If
  End Sub

#End Region

#Region " Attachments"

  Private Sub qgBatchRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgBatchRecords.SelectionChanged
    RefreshAttachments()
  End Sub

  ''' <summary>Enables Attachments for the current batch as the user's access allows, and shows its count.</summary>
  Private Sub RefreshAttachments()
    Dim access As AttachmentsManager.AttachmentAccess = AttachmentsManager.GetAttachmentAccessForModule("BA")
    ' Requires both module access and a current row, so the handlers below can rely on CurrentRow
    ' whenever the drop-down is enabled.
    tsddAttachments.Enabled = access.HasAccess AndAlso qgBatchRecords.CurrentRow IsNot Nothing
    tsmiAttach.Visible = Not access.IsReadOnly
    tsddAttachments.Text = "Attachments"
    If tsddAttachments.Enabled Then
      With qgBatchRecords.CurrentRow
        ' Appends the count, for example "Attachments (3)".
        tsddAttachments.Text &= " (" & AttachmentsManager.GetAttachmentsCount(AttachmentDocType.BA, .Cells("colDistrict").Value, _BatchData.SearchParms.Year, .Cells("colBatch").Value) & ")"
      End With
    End If
  End Sub

  Private Sub tsddAttachments_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsddAttachments.DropDownOpening
    ' Removes earlier file items but keeps the last drop-down item; the new file items are
    ' inserted ahead of it.
    While tsddAttachments.DropDownItems.Count > 1
      tsddAttachments.DropDownItems.RemoveAt(0)
    End While
    If qgBatchRecords.CurrentRow Is Nothing Then Exit Sub
    With qgBatchRecords.CurrentRow
      Dim list As AttachmentLookupdata = AttachmentsManager.GetAttachmentsList(AttachmentDocType.BA, .Cells("colDistrict").Value, _BatchData.SearchParms.Year, .Cells("colBatch").Value)
      For intIdx As Integer = 0 To list.FileNames.Count - 1
        Dim item As New ToolStripMenuItem(list.FileNames(intIdx))
        ' The Tag holds the file's position in the list, which AttachmentItem_Click passes to
        ' DisplayAttachment as the attachment index.
        item.Tag = intIdx
        AddHandler item.Click, AddressOf AttachmentItem_Click
        tsddAttachments.DropDownItems.Insert(intIdx, item)
      Next
    End With
  End Sub

  Private Sub AttachmentItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    With qgBatchRecords.CurrentRow
      ' Uses the row that is current at click time, together with the search year.
      AttachmentsManager.DisplayAttachment(AttachmentDocType.BA, .Cells("colDistrict").Value, _BatchData.SearchParms.Year, .Cells("colBatch").Value, sender.Tag)
    End With
  End Sub

  Private Sub tsmiAttach_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiAttach.Click
    With qgBatchRecords.CurrentRow
      AttachmentsManager.LaunchAttachmentTool(AttachmentDocType.BA, .Cells("colDistrict").Value, _BatchData.SearchParms.Year, .Cells("colBatch").Value)
    End With
    ' Recounts after the tool returns, so a newly added file shows in the button text.
    RefreshAttachments()
  End Sub

#End Region

#Region " Help"

  Private Sub mnuAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
    ShowAbout()
  End Sub

  Private Sub mnuStatusStripTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuStatusStripTest.Click
    ' Shown modeless and owned by the main window.
    Dim frm As New frmTest
    frm.Show(Me)
  End Sub

#End Region

End Class
