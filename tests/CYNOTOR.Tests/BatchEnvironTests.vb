''' <summary>
''' Tests the batch environment dialog and the InfoBatches grid behind it. OpenEnviron builds and
''' shows the dialog the way the main form does and selects a district. Tick edits a cell and raises
''' the dirty-state handler, and Environ builds the fixed-width record that
''' AddBatchEnvironmentToGrid reads. The dialog tests save through cmdCentral and then read the
''' first row, while the grid tests call AddBatchEnvironmentToGrid and then
''' UpdateBatchEnvironmentGrid directly. The first test depends on order: adding a batch for
''' district 83 is refused before its environment is saved and accepted after.
''' </summary>
Public Class BatchEnvironTests

  ''' <summary>dlgSetBatchEnviron as frmMain.tsbEnviron_Click prepares it, shown without blocking, then set to the district.</summary>
  Private Shared Function OpenEnviron(ByVal strDistrict As String) As dlgSetBatchEnviron
    Return Ui(Function()
                Dim dlg As New dlgSetBatchEnviron
                ' Sets the shared first-load flag before the districts are filled and the dialog
                ' loads.
                booFirstTimeLoad = True
                EntryPoint._mainForm.FillDistricts(dlg.cboDistricts, EntryPoint._mainForm.cboDistricts.Text)
                dlg.Show(EntryPoint._mainForm)
                ' DoEvents lets the load and selection-change handlers run before the grid is
                ' read.
                Application.DoEvents()
                ' FindString gives -1 when no item starts with the district, which leaves nothing
                ' selected.
                dlg.cboDistricts.SelectedIndex = dlg.cboDistricts.FindString(strDistrict)
                Application.DoEvents()
                Return dlg
              End Function)
  End Function

  ''' <summary>Ticks or unticks a cell of the first row as the user does: current cell, value, dirty state.</summary>
  Private Shared Sub Tick(ByVal dlg As dlgSetBatchEnviron, ByVal strColumn As String, ByVal strValue As String)
    With dlg.qgDistrictRecords
      ' Making the cell current first means the dirty-state handler sees the edited column as the
      ' current one.
      .CurrentCell = .Rows(0).Cells(strColumn)
      .Rows(0).Cells(strColumn).Value = strValue
    End With
    ' Setting Value from code does not raise CurrentCellDirtyStateChanged, so the handler is
    ' called by reflection.
    CallPrivate(dlg, "qgDistrictRecords_CurrentCellDirtyStateChanged", dlg.qgDistrictRecords, EventArgs.Empty)
  End Sub

  ''' <summary>A 47-character environment record (option 08).</summary>
  Private Shared Function Environ(ByVal strDistrict As String, ByVal strFlag As String) As String
    ' With a two-character district and a one-character flag: 2 + 2 + 1 + 30 + 8 + 4 = 47
    ' characters, with the flag at position 5.
    Return strDistrict & "26" & strFlag & "District text".PadRight(30) & "20261201" & "JSMI"
  End Function

  <Fact>
  Public Sub EnablingBatchingOnADistrictSavesItAndLetsItAddBatches()
    ' Before any environment exists for district 83, Save is disabled and the status says so.
    Dim add As dlgAddBatch = AddBatchTests.OpenAddBatch(1, 8999, "83")
    Ui(Sub()
         Try
           Assert.False(add.tsbSave.Enabled)
           Assert.Equal("No batch environment set", AddBatchTests.Status(add))
         Finally
           add.Close()
         End Try
       End Sub)

    Dim dlg As dlgSetBatchEnviron = OpenEnviron("83")
    Ui(Sub()
         Try
           ' The selected district is the first row and starts with batching off.
           Assert.Equal(New Object() {"83", "N"}, New Object() {dlg.qgDistrictRecords.Rows(0).Cells("colDistrict").Value, dlg.qgDistrictRecords.Rows(0).Cells("colEnableBatch").Value})
           Tick(dlg, "colEnableBatch", "Y")
           ' Runs the toolbar Save path. By the time it returns, the reply is already applied to
           ' the row, as the following asserts rely on.
           CallPrivate(dlg, "cmdCentral", "tsbSave")
           Dim row As DataGridViewRow = dlg.qgDistrictRecords.Rows(0)
           Assert.Equal("Batching on, standard numbers", row.Cells("colStatus").Value.ToString.Trim)
           ' The reply's six-digit time is shown as hh:mm:ss.
           Assert.Matches("^\d\d:\d\d:\d\d$", row.Cells("colUpdateTime").Value.ToString)
         Finally
           dlg.Close()
         End Try
       End Sub)

    ' Reopened so the dialog reads the environment just saved.
    add = AddBatchTests.OpenAddBatch(1, 8999, "83")
    Ui(Sub()
         Try
           Assert.True(add.tsbSave.Enabled)
           add.qtbBatch.Text = "1"
           add.qtbDescription.Text = "First batch of 83"
           CallPrivate(add, "cmdCentral", "tsbSave")
           ' The typed batch number 1 is reported padded to four digits.
           Assert.Equal("Added Batch Number 0001", AddBatchTests.Status(add))
         Finally
           add.Close()
         End Try
       End Sub)
  End Sub

  ''' <summary>Allow Revolving ticked sends "R 8226", unticked "S 8226"; the reply's flag becomes the row's code.</summary>
  <Theory>
  <InlineData("Y", "R")>
  <InlineData("N", "S")>
  Public Sub SavedRowIsRevolvingOnlyWhenAllowRevolvingIsTicked(ByVal allowRev As String, ByVal expectedFlag As String)
    Dim dlg As dlgSetBatchEnviron = OpenEnviron("82")
    Ui(Sub()
         Try
           Tick(dlg, "colAllowRev", allowRev)
           CallPrivate(dlg, "cmdCentral", "tsbSave")
           Dim row As DataGridViewRow = dlg.qgDistrictRecords.Rows(0)
           Assert.Equal(New Object() {"82", "Success", expectedFlag},
                        New Object() {row.Cells("colDistrict").Value, row.Cells("colBatchChanged").Value, row.Cells("colStatusCode").Value})
         Finally
           dlg.Close()
         End Try
       End Sub)
  End Sub

  <Fact>
  Public Sub AllDistrictsWithAPendingEditAsksToSaveIt()
    Dim dlg As dlgSetBatchEnviron = OpenEnviron("82")
    Try
      Dim allowRev As String = Ui(Function()
                                    ' Flipping whatever value is there guarantees a pending edit,
                                    ' whatever earlier saves left behind.
                                    Dim value As String = IIf(dlg.qgDistrictRecords.Rows(0).Cells("colAllowRev").Value = "Y", "N", "Y")
                                    Tick(dlg, "colAllowRev", value)
                                    Return value
                                  End Function)
      ' AnswerMessageBox runs the action, answers the prompt Yes and returns the prompt's text.
      Assert.Equal("Do you want to save changes?", AnswerMessageBox(Sub() dlg.qcbAllDistricts.Checked = True, "Yes"))
      Ui(Sub()
           ' Once every district is listed, the row is found by district rather than by position.
           Dim row As DataGridViewRow = dlg.qgDistrictRecords.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("colDistrict").Value = "82")
           Assert.Equal(allowRev, row.Cells("colAllowRev").Value)
         End Sub)
    Finally
      Ui(Sub() dlg.Close())
    End Try
  End Sub

  <Theory>
  <InlineData("S", "Y", "N")>
  <InlineData("R", "Y", "Y")>
  <InlineData("N", "N", "N")>
  Public Sub EnvironmentFlagSetsTheRowsTicks(ByVal flag As String, ByVal enableBatch As String, ByVal allowRev As String)
    Dim bo As New InfoBatches
    bo.AddBatchEnvironmentToGrid(New String() {Environ("83", flag)})
    Dim dr As DataRow = bo.BatchEnvironmentAsDataset.Tables("Table1").Rows(0)
    ' The status keeps its full 30 characters. A freshly added row is marked Original, and the
    ' flag maps to ticks as S to Y/N, R to Y/Y and N to N/N.
    Assert.Equal(New Object() {"83", "District text".PadRight(30), flag, enableBatch, allowRev, "Original"},
                 New Object() {dr("colDistrict"), dr("colStatus"), dr("colStatusCode"), dr("colEnableBatch"), dr("colAllowRev"), dr("colBatchChanged")})
  End Sub

  <Fact>
  Public Sub SuccessfulReplyUpdatesItsRowAndARowWithoutReplyStaysOriginal()
    Ui(Sub()
         Dim bo As New InfoBatches
         bo.AddBatchEnvironmentToGrid(New String() {Environ("81", "R"), Environ("83", "N")})
         ' The reply names district 83, so only the second row changes. Its 30-character text
         ' becomes the status, and 143025 becomes 14:30:25.
         bo.UpdateBatchEnvironmentGrid(New String() {"S08326 " & "Batching on, standard numbers".PadRight(30) & "20261215" & "143025"})
         Dim rows As DataRowCollection = bo.BatchEnvironmentAsDataset.Tables("Table1").Rows
         ' District 81 had no reply, so it keeps its code and an empty update time.
         Assert.Equal(New Object() {"Original", "R", ""}, New Object() {rows(0)("colBatchChanged"), rows(0)("colStatusCode"), rows(0)("colUpdateTime")})
         Assert.Equal(New Object() {"Success", "S", "Batching on, standard numbers".PadRight(30), "14:30:25"},
                      New Object() {rows(1)("colBatchChanged"), rows(1)("colStatusCode"), rows(1)("colStatus"), rows(1)("colUpdateTime")})
       End Sub)
  End Sub

  ''' <summary>A refused row goes back to the ticks of the code it still holds.</summary>
  <Theory>
  <InlineData("N", "N", "N")>
  <InlineData("R", "Y", "Y")>
  <InlineData("S", "Y", "N")>
  Public Sub FailedReplyPutsTheRowsTicksBack(ByVal code As String, ByVal enableBatch As String, ByVal allowRev As String)
    Ui(Sub()
         Dim bo As New InfoBatches
         bo.AddBatchEnvironmentToGrid(New String() {Environ("82", code)})
         Dim dr As DataRow = bo.BatchEnvironmentAsDataset.Tables("Table1").Rows(0)
         ' Both ticks are moved away from what the code implies, so the assert can see them
         ' restored.
         dr("colEnableBatch") = "Y"
         dr("colAllowRev") = IIf(allowRev = "Y", "N", "Y")
         ' Its second character is 1 where the successful reply has 0. The row becomes Failed and
         ' keeps its code.
         bo.UpdateBatchEnvironmentGrid(New String() {"S18226 " & Space(30) & "20261215" & "143025"})
         Assert.Equal(New Object() {"Failed", code, enableBatch, allowRev},
                      New Object() {dr("colBatchChanged"), dr("colStatusCode"), dr("colEnableBatch"), dr("colAllowRev")})
       End Sub)
  End Sub

End Class
