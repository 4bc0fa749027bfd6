''' <summary>
''' Find, status changes and description saves. Only this file changes district 80's
''' batches 0001 (closed) and 9001 (description); the rule tests work on grids of their own.
''' </summary>
Public Class FindAndUpdateTests

  ''' <summary>Finds through the search panel as the user does; returns the grid's table.</summary>
  Private Shared Function Find(ByVal district As String, ByVal batchFrom As String, ByVal batchTo As String) As DataTable
    With EntryPoint._mainForm
      ' FindString selects the first item that starts with the district text.
      .cboDistricts.SelectedIndex = .cboDistricts.FindString(district)
      .qtbBatchFrom.Text = batchFrom
      .qtbBatchTo.Text = batchTo
      ' PerformClick runs the Find handler synchronously, so the table returned next already holds
      ' the results.
      .btnFind.PerformClick()
    End With
    ' This table is the grid's data, so tests that write to it change what the grid shows and
    ' saves.
    Return _BatchData.SearchDataAsDataset.Tables("Table1")
  End Function

  <Fact>
  Public Sub FindListsTheDistrictsBatchesWithTheirTexts()
    Ui(Sub()
         ' Find must list the batches whatever the dialogs set on this flag.
         _BatchData.IsSpecificSearch = True ' as the dialogs leave it
         Dim dt As DataTable = Find("80", "2", "6")
         ' The range 2 to 6 gives five rows, with batch numbers padded to four digits.
         Assert.Equal(New String() {"0002", "0003", "0004", "0005", "0006"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("colBatch").ToString).ToArray)
         Assert.Equal(New String() {"Closed", "Rel/Held for Audit", "Rel for Payment", "Paid", "Void"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("colStatus").ToString).ToArray)
         Assert.Equal(New String() {"Standard", "Standard", "Revolving", "Standard", "Standard"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("colType").ToString).ToArray)
         With dt.Rows(0)
           Assert.Equal("TRAVEL CLAIMS", .Item("colDesc"))
           Assert.Equal(#11/20/2026#, .Item("colOpened"))
           Assert.Equal(#12/2/2026#, .Item("colClosed"))
           ' Batch 0002 has no audit date, so the column holds DBNull rather than a date.
           Assert.Equal(DBNull.Value, .Item("colAudit"))
           Assert.Equal("JSMI", .Item("colUserId"))
           ' The time is shown with colons.
           Assert.Equal("10:15:00", .Item("colTime"))
         End With
         Assert.Equal("Y", dt.Rows(1)("colOverrideDD"))
         Assert.Equal(5, EntryPoint._mainForm.qgBatchRecords.Rows.Count)
         Assert.True(EntryPoint._mainForm.qgBatchRecords.Visible)
         Assert.True(EntryPoint._mainForm.tsBatch.Visible)
       End Sub)
  End Sub

  <Fact>
  Public Sub FindOfARangeWithNoBatchHidesTheGridAndToolbar()
    Ui(Sub()
         ' Find must still fill and show the grid whatever this flag was left as.
         _BatchData._NotForGrid = True ' as the dialogs leave it
         ' District 80 has no batch numbered 7000 to 7999.
         Find("80", "7000", "7999")
         Assert.False(EntryPoint._mainForm.qgBatchRecords.Visible)
         Assert.False(EntryPoint._mainForm.tsBatch.Visible)
         Assert.Equal("No records found", TELTANORStatusStripManager.GetStatusMessage(EntryPoint._mainForm))
       End Sub)
  End Sub

  <Fact>
  Public Sub FindAfterALowerRowWasCurrentReplacesTheGrid()
    Ui(Sub()
         With EntryPoint._mainForm.qgBatchRecords
           Find("80", "2", "6")
           ' Row 4 is the last of the five rows.
           .CurrentCell = .Rows(4).Cells("colBatch")
           Try
             ' This Find returns one row, which must become the current row even though row 4 was
             ' current.
             Find("80", "3", "3")
             Assert.Equal("0003", .CurrentRow.Cells("colBatch").Value)
           Finally
             ' five rows again, the first current, so a failure here does not spread to the next Find
             Find("80", "2", "6")
             .CurrentCell = .Rows(0).Cells("colBatch")
           End Try
         End With
       End Sub)
  End Sub

  <Fact>
  Public Sub ClosingAnOpenBatchShowsTheServersResultInItsRowThenReleaseForAuditTakesOnlyOpenOrClosedRows()
    Ui(Sub()
         Dim dt As DataTable = Find("80", "1", "1")
         With EntryPoint._mainForm
           ' Clearing the selection first makes the Close act on row 0 alone.
           .qgBatchRecords.ClearSelection()
           .qgBatchRecords.Rows(0).Selected = True
           .tsbClose.PerformClick()
         End With
         With dt.Rows(0)
           Assert.Equal("Success", .Item("colStateChanged"))
           Assert.Equal("Closed", .Item("colStatus"))
           Assert.Equal("Closed an open batch - Updated successfully completed", .Item("colServerMsg"))
           ' The close date is set to today.
           Assert.Equal(Today, .Item("colClosed"))
         End With
         ' Release for Audit sends H, which unvoids a Void batch: the Void row 0006 is left out.
         dt = Find("80", "1", "6")
         With EntryPoint._mainForm
           .qgBatchRecords.ClearSelection()
           ' Row 5 is batch 0006, which is Void. With only it selected, Audit has nothing to act
           ' on and shows a message.
           .qgBatchRecords.Rows(5).Selected = True
           .tsbAudit.PerformClick()
           Assert.Equal("Select the batches first", TELTANORStatusStripManager.GetStatusMessage(EntryPoint._mainForm))
           ' Row 5 stays selected while row 0 is added, yet only row 0 changes.
           .qgBatchRecords.Rows(0).Selected = True
           .tsbAudit.PerformClick()
         End With
         Assert.Equal("Rel/Held for Audit", dt.Rows(0)("colStatus"))
         Assert.Equal("Void", dt.Rows(5)("colStatus"))
         ' An empty server message shows no request was made for the Void row.
         Assert.Equal("", dt.Rows(5)("colServerMsg").ToString)
       End Sub)
  End Sub

  <Fact>
  Public Sub SavedDescriptionEditShowsModifiedAndSurvivesANewFind()
    Ui(Sub()
         Dim dt As DataTable = Find("80", "9001", "9001")
         ' Writing to the table is what editing the bound grid does.
         dt.Rows(0)("colDesc") = "DISTRICT OFFICE RENAMED"
         EntryPoint._mainForm.tsbSaveChanges.PerformClick()
         Assert.Equal("Success", dt.Rows(0)("colStateChanged"))
         Assert.Equal("Modified batch record - Updated successfully completed", dt.Rows(0)("colServerMsg"))
         ' A fresh Find reads the batch again, so the saved text must come back from the server.
         Assert.Equal("DISTRICT OFFICE RENAMED", Find("80", "9001", "9001").Rows(0)("colDesc"))
       End Sub)
  End Sub

  ''' <summary>
  ''' UpdateGrid on a grid of two open batches numbered 0001, districts 80 and 81, with one result,
  ''' for district 81's; returns both rows.
  ''' </summary>
  Private Shared Function UpdateGridRows(ByVal result As BatchUpdateResults) As DataRow()
    Return Ui(Function()
                Dim bo As New InfoBatches
                ' Two new records are built directly, without a Find.
                bo._SearchData = {New BatchSearchData("new"), New BatchSearchData("new")}
                For i As Integer = 0 To 1
                  bo._SearchData(i).APBatch.DiNo = If(i = 0, "80", "81")
                  bo._SearchData(i).APBatch.No = "0001"
                  bo._SearchData(i).APBatch.Status = "O"
                Next
                ' Table1 is built from _SearchData in order, so row 0 is district 80 and row 1 is
                ' district 81.
                bo.AddDataToDataSet()
                result.District = "81"
                result.FiscalYear = "26"
                result.BatchNumber = "0001"
                ' Both rows are batch 0001, so the single result must be matched to district 81's
                ' row while row 0 stays Original.
                bo.UpdateResults = {result}
                bo.UpdateGrid()
                Return bo.SearchDataAsDataset.Tables("Table1").Rows.Cast(Of DataRow).ToArray
              End Function)
  End Function

  <Theory>
  <InlineData("C", "O", "Closed", "Closed an open batch - ", "colClosed")>
  <InlineData("O", "C", "Open", "Re-opened a closed batch - ", "colOpened")>
  <InlineData("O", "H", "Open", "Re-opened a batch held for audit - ", "colOpened")>
  <InlineData("H", "C", "Rel/Held for Audit", "Released a batch for audit - ", "colAudit")>
  <InlineData("H", "R", "Rel/Held for Audit", "Re-held a batch released for Payment  - ", "colAudit")>
  <InlineData("H", "V", "Rel/Held for Audit", "Re-held a voided batch - ", "colAudit")>
  <InlineData("R", "H", "Rel for Payment", "Released a batch for payment - ", "colPmt")>
  <InlineData("P", "R", "Paid", "", "colPaid")>
  <InlineData("V", "O", "Void", "Voided a batch  - ", Nothing)>
  Public Sub UpdateGridShowsEachNewStatusWithItsText(ByVal newStatus As String, ByVal origStatus As String, ByVal statusText As String, ByVal msgPrefix As String, ByVal dateColumn As String)
    ' The grid's message is the action's prefix followed by the expected text, and the new date
    ' fills the status's own date column.
    Dim rows As DataRow() = UpdateGridRows(New BatchUpdateResults With {
      .Action = newStatus, .ResultCode = "0", .NewBatchStatus = newStatus, .OrigBatchStatus = origStatus,
      .NewDate = "20261215", .AuditID = "JSMI", .AuditTime = "143025", .Message = "Update successfully completed  "})
    Assert.Equal("Original", rows(0)("colStateChanged"))
    With rows(1)
      Assert.Equal("Success", .Item("colStateChanged"))
      Assert.Equal(statusText, .Item("colStatus"))
      Assert.Equal(msgPrefix & "Updated successfully completed", .Item("colServerMsg"))
      ' A voided batch has no date column to fill.
      If dateColumn IsNot Nothing Then Assert.Equal(#12/15/2026#, .Item(dateColumn))
      Assert.Equal("JSMI", .Item("colUserId"))
      ' AuditTime 143025 is shown as 14:30:25.
      Assert.Equal("14:30:25", .Item("colTime"))
    End With
  End Sub

  <Theory>
  <InlineData("1", "Command error", True)>
  <InlineData("W", "Action error", True)>
  <InlineData("7", "Unknown Error", False)>
  Public Sub UpdateGridShowsAFailureByItsCodeAndKeepsTheStatus(ByVal code As String, ByVal stateText As String, ByVal showsMessage As Boolean)
    ' Code 1 gives Command error and W gives Action error, both showing the server's message. Code
    ' 7 gives Unknown Error with an empty message.
    Dim rows As DataRow() = UpdateGridRows(New BatchUpdateResults With {
      .Action = "R", .ResultCode = code, .NewBatchStatus = "O", .OrigBatchStatus = "O", .NewDate = Space(8),
      .Message = "Status O of batch 0001 does not allow action R"})
    With rows(1)
      Assert.Equal(stateText, .Item("colStateChanged"))
      Assert.Equal(If(showsMessage, "Status O of batch 0001 does not allow action R", ""), .Item("colServerMsg"))
      ' A failure leaves the status Open. With a blank new date, colPmt stays DBNull.
      Assert.Equal("Open", .Item("colStatus"))
      Assert.Equal(DBNull.Value, .Item("colPmt"))
    End With
  End Sub

  ''' <summary>One reply record, cached as MySocketCallBack caches it, read by BatchUpdateDone.</summary>
  <Theory>
  <InlineData("QDBI", 178, "", " ", "        ", "        ")>
  <InlineData("SQL", 195, "Y2026123120270115", "Y", "20261231", "20270115")>
  Public Sub BatchUpdateDoneReadsTheServersLayout(ByVal serverType As String, ByVal recSize As Integer, ByVal dueFields As String, ByVal dueFlag As String, ByVal dueLock As String, ByVal dueLast As String)
    ' The description is padded or cut to exactly 30 characters.
    Dim desc As String = Left("GRANT PAYMENTS" & Space(30), 30)
    ' Lengths: 13 + 30 + 23 + 30 + 4 + 18 + 60 = 178 for QDBI. SQL adds the 17 due-date
    ' characters, giving 195, the record sizes in the theory rows.
    Dim record As String = "Q081260002XON" & desc & dueFields & "20261215MJON143025  XON" & desc & "MJON" & Space(18) & Left("Update successfully completed" & Space(60), 60)
    OnServer(serverType, Sub()
                           Dim bo As New InfoBatches
                           ' Cleared so that only this reply can fill the results.
                           bo.UpdateResults = Nothing
                           Dim mh As New TELTANORSocketProxy.MessageHeaderNET With {.strStatus = "01", .strRec_Size = CStr(recSize)}
                           ' Record caching makes the callback keep the records for
                           ' BatchUpdateDone to read.
                           EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
                           ' An empty 01 call comes before the 02 call that carries the record, as
                           ' a reply's header precedes its data.
                           EntryPoint._SCB.SCK_CB_ProcessCommand(Nothing, mh, "", TELTANORSocketProxy.ServerRequestStatus.RequestOK)
                           mh.strStatus = "02"
                           EntryPoint._SCB.SCK_CB_ProcessCommand(Nothing, mh, record, TELTANORSocketProxy.ServerRequestStatus.RequestOK)
                           bo.BatchUpdateDone(Nothing, mh, "", TELTANORSocketProxy.ServerRequestStatus.RequestOK)
                           Assert.Equal(1, bo.UpdateResults.Length)
                           With bo.UpdateResults(0)
                             Assert.Equal(New String() {"Q", "0", "81", "26", "0002", "X", "O", "N"},
                                          {.Action, .ResultCode, .District, .FiscalYear, .BatchNumber, .NewBatchType, .NewBatchStatus, .NewDDFlag})
                             ' On QDBI the due-date fields are absent and read as blanks. On SQL
                             ' the 17 characters split into flag 1, lock 8 and last 8.
                             Assert.Equal(New String() {dueFlag, dueLock, dueLast}, {.NewDueDateFlag, .NewDueDateLock, .NewDueDateLast})
                             ' AuditTime keeps its two trailing spaces because its field is 8
                             ' characters wide.
                             Assert.Equal(New String() {"20261215", "MJON", "143025  ", "O", "MJON"}, {.NewDate, .AuditID, .AuditTime, .OrigBatchStatus, .OrigAuditId})
                             Assert.Equal("GRANT PAYMENTS", Trim(.OrigDescription))
                             Assert.Equal("Update successfully completed", Trim(.Message))
                           End With
                         End Sub)
  End Sub

  ''' <summary>Pieces of 4, numbered on across records; a short rest is a last piece of its own.</summary>
  <Theory>
  <InlineData("ABCDEFGH|IJKL", "ABCD EFGH IJKL")>
  <InlineData("ABCDEFGHIJ", "ABCD EFGH IJ")>
  Public Sub SplitRecordsCutsPiecesOfTheRecordSize(ByVal records As String, ByVal pieces As String)
    ' With size 4, "ABCDEFGHIJ" gives ABCD, EFGH and the short rest IJ.
    Assert.Equal(pieces.Split(" "c), EntryPoint.SplitRecords(records.Split("|"c), 4))
  End Sub

  ''' <summary>Search parameters order by district, then year, and are equal only when both are.</summary>
  <Fact>
  Public Sub SearchParmsCompareByDistrictThenYear()
    Dim parms As New BatchSearchParms With {.District = "81", .Year = "26"}
    ' District decides first: 80 sorts below 81 even with the later year. Year decides only when
    ' the districts are equal.
    Assert.Equal(New Integer() {0, 1, -1, 1},
                 New Integer() {parms.CompareTo(New BatchSearchParms With {.District = "81", .Year = "26"}),
                                Math.Sign(parms.CompareTo(New BatchSearchParms With {.District = "80", .Year = "27"})),
                                Math.Sign(parms.CompareTo(New BatchSearchParms With {.District = "82", .Year = "25"})),
                                Math.Sign(parms.CompareTo(New BatchSearchParms With {.District = "81", .Year = "25"}))})
  End Sub

  <Theory>
  <InlineData("", "00120012")>
  <InlineData("0020", "00120020")>
  Public Sub SearchRecordRepeatsTheBeginBatchWhenTheEndIsBlank(ByVal batchEnd As String, ByVal range As String)
    ' A blank end repeats the begin batch, so the range is 0012 then 0012.
    Dim record As String = New BatchSearchParms With {.District = "80", .Year = "26", .BatchBegin = "0012", .BatchEnd = batchEnd}.ToString
    ' The record is padded to 268 characters whatever its fields hold.
    Assert.Equal(268, record.Length)
    Assert.Equal("8026" & range, Left(record, 12))
  End Sub

End Class
