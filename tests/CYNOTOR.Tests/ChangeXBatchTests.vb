''' <summary>
''' Changing an X batch's due-date limits on a non-QDBI server. Only this file changes
''' district 81's X batches 0001 and 0002.
''' </summary>
Public Class ChangeXBatchTests

  <Fact>
  Public Sub SavingDateLimitsUpdatesTheMainGridRow()
    ' OnServer runs the body with the server type set, here SQL.
    OnServer("SQL", Sub()
                      With EntryPoint._mainForm
                        .cboDistricts.SelectedIndex = .cboDistricts.FindString("81")
                        .qtbBatchFrom.Text = "1"
                        .qtbBatchTo.Text = "3"
                        ' Loads district 81's batches 1 to 3 into the main grid, so the save has a
                        ' row 0002 to update.
                        .btnFind.PerformClick()
                        ' the user's own district again, for the tests that read the panel
                        .cboDistricts.SelectedIndex = .cboDistricts.FindString("80")
                      End With
                      ' The arguments are district, batch number and fiscal year.
                      Dim dlg As New dlgChangeXBatch("81", "0002", "26")
                      dlg.Show()
                      dlg.qchkApplyDateLimits.Checked = True
                      dlg.qdpXDueDateClosed.Value = #1/20/2027#
                      Try
                        ' The Return action saves and closes, so IsDisposed shows the save
                        ' completed.
                        CallPrivate(dlg, "cmdCentral", "tsbReturn")
                        Assert.True(dlg.IsDisposed)
                        Dim dr As DataRow = _BatchData.SearchDataAsDataset.Tables("Table1").Select("colBatch = '0002'")(0)
                        Assert.Equal("Y", dr("colDateControlled"))
                        Assert.Equal(#1/20/2027#, dr("colCloseDate"))
                        ' The last date was not edited, so the row shows the value already held
                        ' for the batch.
                        Assert.Equal(#1/15/2027#, dr("colLastDate"))
                        Assert.Equal("Success", dr("colStateChanged"))
                        Assert.Equal("Modified batch due - Updated successfully completed", dr("colServerMsg"))
                        ' After the save, the main grid's current row is the changed batch.
                        Assert.Equal("0002", EntryPoint._mainForm.qgBatchRecords.CurrentRow.Cells("colBatch").Value)
                      Finally
                        ' the first row current again: a Find of fewer rows fails while a lower row
                        ' is current (FindAndUpdateTests.FindAfterALowerRowWasCurrentReplacesTheGrid)
                        EntryPoint._mainForm.qgBatchRecords.CurrentCell = EntryPoint._mainForm.qgBatchRecords.Rows(0).Cells("colBatch")
                      End Try
                    End Sub)
  End Sub

  ''' <summary>
  ''' The Q record is 60 characters (one result comes back), with the flag at 44, the lock date at
  ''' 45-52 ("00000000" when empty) and the last date at 53-60, where the server reads them.
  ''' </summary>
  <Fact>
  Public Sub QRecordCarriesTheFlagAndDatesWhereTheServerReadsThem()
    OnServer("SQL", Sub()
                      Dim dlg As New dlgChangeXBatch("81", "0001", "26")
                      dlg.Show()
                      dlg.qchkApplyDateLimits.Checked = True
                      ' Clearing the lock date shows, in the result below, what an empty date
                      ' becomes.
                      dlg.qdpXDueDateClosed.ClearDate()
                      dlg.qdpXDueDateLast.Value = #1/31/2027#
                      CallPrivate(dlg, "cmdCentral", "tsbReturn")
                      ' One batch was changed, so exactly one result is expected.
                      Assert.Equal(1, _BatchData.UpdateResults.Length)
                      With _BatchData.UpdateResults(0)
                        Assert.Equal(New String() {"Q", "0", "81", "26", "0001"}, {.Action, .ResultCode, .District, .FiscalYear, .BatchNumber})
                        Assert.Equal(New String() {"Y", Space(8), "20270131"}, {.NewDueDateFlag, .NewDueDateLock, .NewDueDateLast})
                      End With
                    End Sub)
  End Sub

  <Theory>
  <InlineData("7777", "BATCH NOT FOUND", "")>
  <InlineData("0003", "Open", "S")>
  Public Sub ABatchThatIsNotAnXBatchOpensWithReturnDisabledAndF2SavesNothing(ByVal batchNo As String, ByVal statusText As String, ByVal kind As String)
    OnServer("SQL", Sub()
                      ' The dialog is never shown, and Using disposes it.
                      Using dlg As New dlgChangeXBatch("81", batchNo, "26")
                        ' 7777 does not exist, and 0003 is a standard batch of kind S, so neither
                        ' can be changed as an X batch.
                        Assert.Equal(statusText, dlg.qlXStatus.Text)
                        Assert.Equal(kind, dlg.qlXType.Text)
                        Assert.False(dlg.tsbReturn.Enabled)
                        Assert.False(dlg.grpXDueDate.Enabled)
                        ' and F2 sends nothing
                        Dim replies As Integer = 0
                        ' Counts replies raised by the callback while F2 is handled. Zero means no
                        ' request got a reply.
                        Dim count As MySocketCallBack.NotifyReceiveCompleteEventHandler = Sub() replies += 1
                        AddHandler EntryPoint._SCB.NotifyReceiveComplete, count
                        ' The KeyUp handler is called by reflection with F2, the keyboard route to
                        ' saving.
                        CallPrivate(dlg, "dlgChangeXBatch_KeyUp", dlg, New KeyEventArgs(Keys.F2))
                        RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, count
                        Assert.Equal(0, replies)
                      End Using
                    End Sub)
  End Sub

  <Fact>
  Public Sub LimitsWithBothDatesEmptyKeepTheDialogOpen()
    OnServer("SQL", Sub()
                      Dim dlg As New dlgChangeXBatch("81", "0002", "26")
                      dlg.Show()
                      Try
                        dlg.qchkApplyDateLimits.Checked = True
                        dlg.qdpXDueDateClosed.ClearDate()
                        dlg.qdpXDueDateLast.ClearDate()
                        CallPrivate(dlg, "cmdCentral", "tsbReturn")
                        ' Still visible: validation stopped the save before the dialog closed.
                        Assert.True(dlg.Visible)
                        ' The return status stays 0 because nothing was returned.
                        Assert.Equal(0, lngReturnStat)
                        Assert.Equal("At least one date must be entered if date limits are to be applied.", TELTANORStatusStripManager.GetStatusMessage(dlg))
                      Finally
                        ' Closes only if a save closed and disposed the dialog despite the failed
                        ' check.
                        If Not dlg.IsDisposed Then dlg.Close()
                      End Try
                    End Sub)
  End Sub

End Class
