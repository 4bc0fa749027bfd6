''' <summary>
''' Drives dlgAddBatch the way the main form prepares it: OpenAddBatch shows it with a batch range
''' and district, each test fills its boxes, calls the private save or validating handler through
''' CallPrivate, and checks the message read back from the status strip by Status. The tests cover a
''' successful add followed by a find on the main form, validation messages, the number box's check
''' on leaving it, odometer districts, a duplicate batch, and due dates on a non-QDBI server. Each
''' dialog is closed in a Finally so a failed assertion does not leave it open, and the non-QDBI
''' test restores the shared socket proxy and user-security strings there too.
''' </summary>
Public Class AddBatchTests

  ''' <summary>dlgAddBatch as frmMain.ShowAddBatch prepares it, shown without blocking.</summary>
  Friend Shared Function OpenAddBatch(ByVal lngMin As Long, ByVal lngMax As Long, ByVal strDistrict As String) As dlgAddBatch
    ' The range and districts are set before Show, and DoEvents processes the messages queued by
    ' showing it before the dialog is handed to the test.
    Return Ui(Function()
                Dim dlg As New dlgAddBatch
                dlg.minBatch = lngMin
                dlg.maxBatch = lngMax
                EntryPoint._mainForm.FillDistricts(dlg.cboDistricts, strDistrict)
                dlg.Show(EntryPoint._mainForm)
                Application.DoEvents()
                Return dlg
              End Function)
  End Function

  ''' <summary>
  ''' Reads the form's status-message strip through the shared manager, so no manager instance is
  ''' needed for the dialog.
  ''' </summary>
  Friend Shared Function Status(ByVal frm As Form) As String
    Return TELTANORStatusStripManager.GetStatusMessage(frm)
  End Function

  ''' <summary>The batch as a search (option 05) on the current server returns it, or Nothing.</summary>
  Private Shared Function FindBatch(ByVal strDistrict As String, ByVal strBatch As String) As DataRow
    Dim bo As New InfoBatches
    bo._NotForGrid = True
    ' The changed parameters are assigned back to bo.SearchParms so they reach the search even if
    ' the property hands out a copy.
    Dim parms As BatchSearchParms = bo.SearchParms
    parms.District = strDistrict
    parms.Year = TELTANORClass.UserYear
    ' Begin and end are the same number, so the search can match only that one batch.
    parms.BatchBegin = strBatch
    parms.BatchEnd = strBatch
    bo.SearchParms = parms
    bo.Search(EntryPoint._MySocketProxy, "02", "05")
    ' With no records there is no row to index, so Nothing is returned instead.
    If bo.RecordCount = 0 Then Return Nothing
    Return bo.SearchDataAsDataset.Tables("Table1").Rows(0)
  End Function

  <Fact>
  Public Sub AddedBatchShowsItsNumberAndAFindListsItOpen()
    ' The range comes from the user's BCUPDT start and end fields, and district 80 is selected.
    Dim dlg As dlgAddBatch = OpenAddBatch(CLng(_UsersecBCUPDT.batch_start_range), CLng(_UsersecBCUPDT.batch_end_range), "80")
    Ui(Sub()
         Try
           ' A short entry such as "12" is expected back as the four-digit "0012".
           dlg.qtbBatch.Text = "12"
           dlg.qtbDescription.Text = "Office chairs"
           dlg.qchkOverrideDD.Checked = True
           CallPrivate(dlg, "cmdCentral", "tsbSave")
           Assert.Equal("Added Batch Number 0012", Status(dlg))
           ' save and stay: cleared for the next batch
           Assert.Equal("", dlg.qtbBatch.Text & dlg.qtbDescription.Text)
           With EntryPoint._mainForm
             ' The range is cleared again after the find so it does not stay on the shared main
             ' form for later tests.
             .cboDistricts.SelectedIndex = .cboDistricts.FindString("80")
             .qtbBatchFrom.Text = "12"
             .qtbBatchTo.Text = "12"
             .btnFind.PerformClick()
             .qtbBatchFrom.Text = ""
             .qtbBatchTo.Text = ""
             Assert.Equal(1, .qgBatchRecords.Rows.Count)
             Dim row As DataGridViewRow = .qgBatchRecords.Rows(0)
             ' Status Open, type Standard and override Y follow from the checked override box and
             ' a new batch.
             Assert.Equal(New Object() {"80", "0012", "Open", "Standard", "Office chairs", "Y"},
                          New Object() {row.Cells("colDistrict").Value, row.Cells("colBatch").Value, row.Cells("colStatus").Value,
                                        row.Cells("colType").Value, row.Cells("colDesc").Value, row.Cells("colOverrideDD").Value})
           End With
         Finally
           dlg.Close()
         End Try
       End Sub)
  End Sub

  <Theory>
  <InlineData("", "Office chairs", "Batch number required.")>
  <InlineData("9500", "Office chairs", "Batch must be between 0001 and 8999.")>
  <InlineData("12a", "Office chairs", "Batch must be between 0001 and 8999.")>
  <InlineData("14", "", "Batch description required.")>
  Public Sub SaveShowsTheValidationMessageAndAddsNothing(ByVal batch As String, ByVal desc As String, ByVal expected As String)
    ' With the range 1 to 8999, "9500" is out of range, "12a" gets the same range message, ""
    ' needs a number and "14" with no description needs one.
    Dim dlg As dlgAddBatch = OpenAddBatch(1, 8999, "80")
    Try
      Ui(Sub()
           dlg.qtbBatch.Text = batch
           dlg.qtbDescription.Text = desc
         End Sub)
      ' The same text must appear both in the message box and in the status strip.
      Assert.Equal(expected, AnswerMessageBox(Sub() CallPrivate(dlg, "cmdCentral", "tsbSave"), "OK").Trim)
      Assert.Equal(expected, Ui(Function() Status(dlg)))
    Finally
      Ui(Sub() dlg.Close())
    End Try
  End Sub

  <Theory>
  <InlineData(9000, "25", "9025", False)>
  <InlineData(9000, "8999", "8999", True)>
  <InlineData(1, "7x", "7x", True)>
  Public Sub LeavingTheNumberBoxChecksItAndTakesShortEntriesAsOffsetsIn9000(ByVal lngMin As Long, ByVal typed As String, ByVal shown As String, ByVal cancelled As Boolean)
    ' The upper limit is 9999 for the 9000 range and 8999 otherwise; "25" in the 9000 range
    ' becomes 9025, while "8999" there and "7x" in 1 to 8999 are refused and left as typed.
    Dim dlg As dlgAddBatch = OpenAddBatch(lngMin, IIf(lngMin = 9000, 9999, 8999), "80")
    Ui(Sub()
         Try
           Dim e As New System.ComponentModel.CancelEventArgs
           dlg.qtbBatch.Text = typed
           ' A fresh CancelEventArgs shows through e.Cancel whether leaving the box is refused.
           CallPrivate(dlg, "qtbBatch_Validating", dlg.qtbBatch, e)
           Assert.Equal(shown, dlg.qtbBatch.Text)
           Assert.Equal(cancelled, e.Cancel)
         Finally
           dlg.Close()
         End Try
       End Sub)
  End Sub

  ''' <summary>
  ''' District 82 keeps odometers 8226BD and 8226BS and JSMITH's 82BCUPDT is on: the number box is
  ''' locked, the user range reads BD, the 9000 range BS, and the add (A or B) takes that odometer's next number.
  ''' </summary>
  <Theory>
  <InlineData(1, 8999, "8226BD")>
  <InlineData(9000, 9999, "8226BS")>
  Public Sub OdometerDistrictLocksTheNumberAndTheAddTakesTheRangesOdometer(ByVal lngMin As Long, ByVal lngMax As Long, ByVal key As String)
    Dim dlg As dlgAddBatch = OpenAddBatch(lngMin, lngMax, "82")
    Ui(Sub()
         Try
           Assert.False(dlg.qtbBatch.Enabled)
           ' The first six characters are the odometer key and the next four its number, so a
           ' reply 8226BD0007 would expect "Added Batch Number 0007".
           Dim odometer As String = EntryPoint._SCB.Records(0)  ' what ValidateOdometer was answered
           Assert.Equal(key, Left(odometer, 6))
           dlg.qtbDescription.Text = "Odometer " & key
           CallPrivate(dlg, "cmdCentral", "tsbSave")
           Assert.Equal("Added Batch Number " & Mid(odometer, 7, 4), Status(dlg))
         Finally
           dlg.Close()
         End Try
       End Sub)
  End Sub

  <Fact>
  Public Sub AddingAnExistingBatchFailsWithTheServersReasonAndABlankNumber()
    Dim dlg As dlgAddBatch = OpenAddBatch(1, 8999, "80")
    Ui(Sub()
         Try
           dlg.qtbBatch.Text = "1"
           dlg.qtbDescription.Text = "Office supplies again"
           ' Presetting "0000" shows that the failed add overwrote it with four spaces.
           strAddedBatchNumber = "0000"
           CallPrivate(dlg, "cmdCentral", "tsbSave")
           ' Status 4 is the refusal, and the server's message names the existing batch 0001.
           Assert.Equal(4, lngReturnStat)
           Assert.Equal("    ", strAddedBatchNumber)
           Assert.Contains("0001", strServerReturnMsg)
           Assert.Equal("Add failed. " & strServerReturnMsg, Status(dlg))
           ' kept for correction
           Assert.Equal("0001", dlg.qtbBatch.Text)
         Finally
           dlg.Close()
         End Try
       End Sub)
  End Sub

  ''' <summary>
  ''' On a non-QDBI server, for a user whose APDCTL and BCUPDT revolving flags are Y (MJONES's
  ''' strings), the add record carries the due flag and dates: the batch comes back X with them.
  ''' </summary>
  <Fact>
  Public Sub OnANonQdbiServerAnXBatchIsAddedWithItsDueDates()
    ' The test's own proxy is kept so the Finally can put it back.
    Dim own As TELTANORSocketProxy = Ui(Function() EntryPoint._MySocketProxy)
    Dim dlg As dlgAddBatch = Nothing
    Ui(Sub()
         ' A proxy built with "SQL" and the same TaskInfo serves as the non-QDBI server.
         EntryPoint._MySocketProxy = New TELTANORSocketProxy("SQL") With {.TaskInfo = own.TaskInfo}
         _UsersecBCUPDT.LoadUserSec("YYNNN00018999YYYYYYYYYYNNYYYY")
         _UsersecAPDCTL.LoadUserSec("Y")
       End Sub)
    Try
      dlg = OpenAddBatch(1, 8999, "80")
      Ui(Sub()
           Assert.True(dlg.qchkUsePaymentDueDates.Visible AndAlso dlg.qchkUsePaymentDueDates.Enabled)
           dlg.qchkUsePaymentDueDates.Checked = True
           dlg.qchkApplyDateLimits.Checked = True
           dlg.qtbBatch.Text = "13"
           dlg.qtbDescription.Text = "Grant draws"
         End Sub)
      ' With due-date control on and no date entered, save is refused; setting only the last date
      ' then lets it succeed.
      Assert.Equal("If controlling the Batch by Due Date, at least one date must be entered",
                   AnswerMessageBox(Sub() CallPrivate(dlg, "cmdCentral", "tsbSave"), "OK").Trim)
      Ui(Sub()
           dlg.qdpXDueDateLast.Value = New Date(2027, 1, 15)
           CallPrivate(dlg, "cmdCentral", "tsbSave")
           Assert.Equal("Added Batch Number 0013", Status(dlg))
           ' Searching the server confirms it stored the batch as date controlled, with no close
           ' date and the entered last date.
           Dim dr As DataRow = FindBatch("80", "0013")
           Assert.Equal("Date Controlled", dr("colType"))
           Assert.Equal("Y", dr("colDateControlled"))
           Assert.True(isZeroDate(dr("colCloseDate")))
           Assert.Equal(New Date(2027, 1, 15), dr("colLastDate"))
         End Sub)
    Finally
      Ui(Sub()
           If dlg IsNot Nothing Then dlg.Close()
           EntryPoint._MySocketProxy = own
           ' Both user-security strings are reloaded from the session's USERSEC values so later
           ' tests see the user's own flags.
           _UsersecBCUPDT.LoadUserSec(TELTANORClass.ProcessRequestForUSERSEC("BCUPDT", 1, 70))
           _UsersecAPDCTL.LoadUserSec(TELTANORClass.ProcessRequestForUSERSEC("APDCTL", 1, 70))
         End Sub)
    End Try
  End Sub

End Class
