' Lets a user view and change per-district batch settings in a grid and send the changed rows back
' to the server. A search fills qgDistrictRecords from _BatchData through _DistrictBindingSource.
' Each user edit marks the edited cell with Fixed_Column_Color and counts the row in recsChanged,
' and that mark is what cmdSave later uses to pick the rows it sends. Toolbar clicks and the F2,
' F9, F11 and F12 keys all go through cmdCentral. After a save, ResetGridRowColors recolours rows
' by their colBatchChanged result. Changing the district or the all-districts box first offers to
' save pending edits, then searches again, which clears the count.
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls
Imports InfoBatches

Public Class dlgSetBatchEnviron

#Region "    Form Variables"
    ''' <summary>
    ''' Status strip helper, created in the Load handler only after the first search; its
    ''' DataAccessModePanel shows the number of changed rows.
    ''' </summary>
    Dim _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager
    ''' <summary>
    ''' Number of rows marked as edited since the last search, or since a Save and Stay that did not
    ''' fail; it is passed to UpdateBatchEnvironment along with the row string.
    ''' </summary>
    Dim recsChanged As Integer = 0

    Public districtIdx As Integer

#End Region

#Region " Upper Form Buttons"

    ''' <summary>
    ''' Keeps cmdCentral from being entered again while a command is still running, for example by a
    ''' key press handled during the DoEvents calls inside a save.
    ''' </summary>
    Private inCommand As Boolean
    ''' <summary>
    ''' Runs one toolbar command chosen by the ToolStrip item name; ToolStrip1_ItemClicked and the
    ''' KeyDown handler both route here, so buttons and function keys behave the same.
    ''' </summary>
    Private Sub cmdCentral(ByVal strCommandName As String)

        If inCommand Then Return
        inCommand = True
        Select Case strCommandName

            Case "tsbReturn"
                '("tsbReturn", "Save Changes and Return")
                qgDistrictRecords.GoToRow(1)
                ' The form closes after the save whether or not the update failed; the result only
                ' reaches the main form's status bar.
                Call cmdSave("Return")
                Me.Close()

            Case "tsbSave"
                '("tsbSave", "Save Changes and Stay")
                qgDistrictRecords.GoToRow(1)
                Call cmdSave("Stay")
                ' A status of 4 is the failure value tested throughout this form; inCommand must
                ' be cleared here because Exit Sub skips the reset at the end.
                If lngReturnStat = 4 Then
                    inCommand = False
                    Exit Sub
                Else
                    _SSManager.DataAccessModePanel.Visible = False
                    ' Rows whose colBatchChanged is "Original" or "Success" lose their cell marks
                    ' here, so a later edit counts again. Failed rows keep them and go out again
                    ' on the next save.
                    ResetGridRowColors()
                    qgDistrictRecords.GoToRow(1)
                    ' The count restarts from zero, but rows that stay marked after a failure are
                    ' still picked up by cmdSave through their cell colour.
                    recsChanged = 0
                End If

            Case "tsbCancel"
                Me.Close()

            Case "tsbPrintScreen"
                TELTANORFormPrinter.PrintForm(Me, True, True)

        End Select
        inCommand = False

    End Sub

#End Region

#Region " subroutines"

    ''' <summary>
    ''' Builds one string from every row whose colEnableBatch or colAllowRev cell carries the edit
    ''' mark, and sends it with recsChanged through UpdateBatchEnvironment; strMode only chooses
    ''' where the result is shown: this form's strip for "Stay", the main form otherwise.
    ''' </summary>
    Private Sub cmdSave(ByVal strMode As String)
        Dim intCounter As Integer
        Dim strDistrict As String = ""
        Dim strNumberingFlag As String = "S"

        ' With no counted edits no row is scanned and strDistrict stays "", so the blank test
        ' below decides that nothing is sent.
        If recsChanged > 0 Then
            With qgDistrictRecords
                ' Commits any cell still in edit mode, so its value is read by the loop.
                .EndEdit()
                For intCounter = 0 To .RowCount - 1
                    If (.Rows(intCounter).Cells("colEnableBatch").Style.BackColor = Fixed_Column_Color) Or
                        (.Rows(intCounter).Cells("colAllowRev").Style.BackColor = Fixed_Column_Color) Then
                        ' Each entry is R when revolving is allowed and S otherwise, then a space,
                        ' the district and the user year, with no separator between entries; rows
                        ' 05 with colAllowRev Y and 07 with N give "R 05" & year & "S 07" & year.
                        strNumberingFlag = IIf(.Rows(intCounter).Cells("colAllowRev").Value = "Y", "R", "S")
                        strDistrict = strDistrict & strNumberingFlag & " " _
                            & .Rows(intCounter).Cells("colDistrict").Value & TELTANORClass.UserYear
                    End If
                Next intCounter

            End With

        End If

        If CoreRoutines.BlankStringValue(strDistrict) = False Then
            _BatchData.UpdateBatchEnvironment(_MySocketProxy, strDistrict, recsChanged)

            If _BatchData IsNot Nothing Then
                Try

                    System.Windows.Forms.Application.DoEvents()

                    ' A successful update disables Return, which also clears the unsaved-changes
                    ' test in cboDistricts_SelectedValueChanged. A failed one (4) leaves both
                    ' buttons on, so the edits can be saved again.
                    tsbReturn.Enabled = (lngReturnStat = 4)
                    tsbSave.Enabled = (lngReturnStat = 4)

                    If strMode = "Stay" Then
                        If lngReturnStat = 4 Then
                            _SSManager.setStatusMessage("Update failed. " & strServerReturnMsg)
                        Else
                            _SSManager.setStatusMessage(strServerReturnMsg)
                        End If
                    Else
                        If lngReturnStat = 4 Then
                            EntryPoint._mainForm.DisplayStatus("Update failed. " & strServerReturnMsg)
                        Else
                            EntryPoint._mainForm.DisplayStatus(strServerReturnMsg)
                        End If
                    End If

                    TELTANORGlobal.CloseProgress()

                Catch ex As Exception
                End Try

            Else
                MsgBox("Error Updating Batch Environment", MsgBoxStyle.Exclamation)
                _SSManager.setStatusMessage("Batch Environment not updated")
                TELTANORGlobal.CloseProgress()
            End If
            System.Windows.Forms.Application.DoEvents()

        End If

    End Sub

    ''' <summary>
    ''' Loads batch environment rows for one district, or for all districts when strDistrict is
    ''' "All", and binds them to the grid. The edit count and both save buttons are reset first,
    ''' because the new rows carry no pending edits.
    ''' </summary>
    Private Sub InvokeDistrictSearch(ByVal strDistrict As String)
        Dim udtData As BatchEnvironmentData

        udtData = _BatchData.BatchEnvironmentParms
        tsbReturn.Enabled = False
        tsbSave.Enabled = False
        _BatchData.IsSpecificSearch = False

        recsChanged = 0

        If strDistrict = "All" Then
            ' All districts are requested with a two-space district and Flag Y.
            udtData.District = "  "
            udtData.Flag = "Y"
        Else
            ' For any value other than "All", the district comes from the first two characters of
            ' the combo's selected item, not from strDistrict.
            udtData.District = Mid(cboDistricts.SelectedItem.ToString, 1, 2)
            udtData.Flag = " "
        End If
        udtData.Year = TELTANORClass.UserYear

        _BatchData.BatchEnvironmentParms = udtData
        _BatchData.Search(_MySocketProxy, "02", "08")

        If _BatchData IsNot Nothing Then

            Try

                _DistrictBindingSource.DataSource = _BatchData.BatchEnvironmentAsDataset
                _DistrictBindingSource.DataMember = "Table1"

                qgDistrictRecords.DataSource = _DistrictBindingSource
                qgDistrictRecords.EndEdit()
                qgDistrictRecords.Editable = True
                qgDistrictRecords.BeginEdit(True)

                TELTANORGlobal.CloseProgress()

            Catch ex As Exception
                Call Console.WriteLine(ex.Message)
            End Try

        Else
            MsgBox("No batch records found", MsgBoxStyle.Exclamation)
            My.Forms.frmMain.DisplayStatus("No batch records found")
            TELTANORGlobal.CloseProgress()
        End If

        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Before another district is loaded, offers to save pending edits. An enabled tsbReturn is the
    ''' test for them, because an edit enables it and a successful save disables it.
    ''' </summary>
    Private Sub cboDistricts_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDistricts.SelectedValueChanged
        If booFirstTimeLoad = False Then

            If tsbReturn.Enabled = True Then
                If MsgBox("Do you want to save changes?", MsgBoxStyle.YesNo, "Save Changes?") = MsgBoxResult.No Then

                    qgDistrictRecords.EndEdit()
                    ' RejectChanges returns every row in the dataset to its last accepted values,
                    ' so the unsaved edits are discarded.
                    _BatchData.BatchEnvironmentAsDataset.RejectChanges()
                    qgDistrictRecords.Refresh()

                Else

                    ' Repeats cmdCentral's Save and Stay clean-up without its failure check; the
                    ' search that follows rebinds the grid and zeroes the count anyway.
                    Call cmdSave("Stay")
                    _SSManager.DataAccessModePanel.Visible = False
                    ResetGridRowColors()
                    qgDistrictRecords.GoToRow(1)
                    recsChanged = 0

                End If
            End If
            _SSManager.DataAccessModePanel.Visible = False
            ' The combo entries must begin with the two-character district, since only those
            ' characters are used.
            Call InvokeDistrictSearch(Mid(cboDistricts.SelectedItem.ToString, 1, 2))

        End If

    End Sub

#End Region

#Region "Set Key Settings Form"

    ''' <summary>
    ''' Each function key maps to a toolbar command: F2 Return, F9 Save, F12 Cancel and F11 Print
    ''' Screen.
    ''' </summary>
    Private Sub dlgSetBatchEnviron_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Determine whether Function key is pressed.
        If e.KeyCode = Keys.F2 Then
            Call cmdCentral("tsbReturn")
            Exit Sub
        ElseIf e.KeyCode = Keys.F9 Then
            Call cmdCentral("tsbSave")
            Exit Sub

        ElseIf e.KeyCode = Keys.F12 Then
            Call cmdCentral("tsbCancel")
            Exit Sub

        ElseIf e.KeyCode = Keys.F11 Then
            Call cmdCentral("tsbPrintScreen")
            Exit Sub

        End If

    End Sub

#End Region

#Region "Form Load"

    ''' <summary>
    ''' Chooses district access from _UsersecBCUPDT.dist_flag and the first character of strTask. A
    ''' 1 lets the user pick a district, a 2 also shows the all-districts box, and any other
    ''' character, or a dist_flag other than Y, disables the combo and searches the user's own
    ''' district.
    ''' </summary>
    Private Sub dlgSetBatchEnviron_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        booFirstTimeLoad = False
        qcbAllDistricts.Checked = False

        If _UsersecBCUPDT.dist_flag = "Y" Then
            'MIS Access?
            If strTask.Length >= 1 Then
                If strTask.Substring(0, 1) = "1" Then
                    'Remote Access allow only x Dist
                    cboDistricts.Enabled = True
                    qcbAllDistricts.Visible = False
                    Call InvokeDistrictSearch(Mid(cboDistricts.SelectedItem.ToString, 1, 2))

                ElseIf strTask.Substring(0, 1) = "2" Then
                    cboDistricts.Enabled = True
                    qcbAllDistricts.Visible = True
                    Call InvokeDistrictSearch(Mid(cboDistricts.SelectedItem.ToString, 1, 2))
                Else
                    cboDistricts.Enabled = False
                    qcbAllDistricts.Visible = False
                    Call InvokeDistrictSearch(TELTANORClass.UserDiNo)
                End If
            End If

        Else
            cboDistricts.Enabled = False
            qcbAllDistricts.Visible = False
            Call InvokeDistrictSearch(TELTANORClass.UserDiNo)

        End If

        ' The manager is built after the first search, so nothing reached during that search may
        ' use _SSManager.
        _SSManager = New TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, True, True, True, True, True, True,
            TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORStatusStripMode.TopLevelForm,
             TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ModeDisplay)

        _SSManager.DataAccessModePanel.Visible = False
        SetupIcons()

    End Sub

#End Region

#Region " Menu Bar"

    ''' <summary>
    ''' Each tooltip names the function key that dlgSetBatchEnviron_KeyDown maps to the same
    ''' command.
    ''' </summary>
    Private Sub SetupIcons()

        'Set images and tooltips for buttons

        tsbReturn.Image = TELTANORGlobal.GetTELTANORIcon("icoRETURN16").ToBitmap()
        tsbReturn.ToolTipText = "Save and Close Window [F2]"

        tsbSave.ToolTipText = "Save and Stay [F9]"
        tsbSave.Image = TELTANORGlobal.GetTELTANORIcon("icoFLOPPY16").ToBitmap()

        tsbCancel.ToolTipText = "Cancel [F12]"
        tsbCancel.Image = TELTANORGlobal.GetTELTANORIcon("icoCANCEL16").ToBitmap()

        tsbPrintScreen.ToolTipText = "Print Screen [F11]"
        tsbPrintScreen.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap()

    End Sub

#End Region

    Private Sub ToolStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

        ' The clicked item's Name is the command string, so ToolStrip item names must match the
        ' Case labels in cmdCentral.
        cmdCentral(e.ClickedItem.Name)

    End Sub

    ''' <summary>
    ''' Sets which cells of the current row may be edited. colEnableBatch is editable only when
    ''' column 5 holds N. colAllowRev is editable only when column 2 is not N; when it is N,
    ''' colAllowRev is locked and also forced to N. Exceptions are ignored.
    ''' </summary>
    Private Sub qgDistrictRecords_SelectionChanged(sender As Object, e As EventArgs) Handles qgDistrictRecords.SelectionChanged
        Dim grid As TELTANORGridNET

        Try
            grid = sender

            If qgDistrictRecords.GetCellValue(5, qgDistrictRecords.GetCurrentRow).ToString = "N" Then
                grid.Rows(qgDistrictRecords.GetCurrentRow).Cells("colEnableBatch").ReadOnly = False
            Else
                grid.Rows(qgDistrictRecords.GetCurrentRow).Cells("colEnableBatch").ReadOnly = True
            End If

            'Revolving
            If qgDistrictRecords.GetCellValue(2, qgDistrictRecords.GetCurrentRow).ToString = "N" Then
                grid.Rows(qgDistrictRecords.GetCurrentRow).Cells("colAllowRev").ReadOnly = True
                grid.Rows(qgDistrictRecords.GetCurrentRow).Cells("colAllowRev").Value = "N"
            Else
                grid.Rows(qgDistrictRecords.GetCurrentRow).Cells("colAllowRev").ReadOnly = False
            End If


        Catch ex As Exception




        End Try


    End Sub

    ''' <summary>
    ''' Recolours every row from its colBatchChanged value after a save. Even and odd rows differ
    ''' only in the colour restored for Original: the grid's default back colour or its
    ''' alternating-row back colour. Success paints the row and both edit cells light blue. Failed,
    ''' or any other value, paints only the row's default style red, so a cell style holding the
    ''' edit mark still overrides it.
    ''' </summary>
    Private Sub ResetGridRowColors()
        Dim gridRow As DataGridViewRow

        Try
            If qgDistrictRecords.RowCount > 0 Then
                For Each gridRow In qgDistrictRecords.Rows

                    If gridRow.Index Mod 2 = 0 Then

                        If qgDistrictRecords.Rows(gridRow.Index).Cells("colBatchChanged").Value = "Success" Then
                            gridRow.DefaultCellStyle.BackColor = Color.LightBlue
                            qgDistrictRecords.Rows(gridRow.Index).Cells("colEnableBatch").Style.BackColor = Color.LightBlue
                            qgDistrictRecords.Rows(gridRow.Index).Cells("colAllowRev").Style.BackColor = Color.LightBlue

                        ElseIf qgDistrictRecords.Rows(gridRow.Index).Cells("colBatchChanged").Value = "Failed" Then
                            gridRow.DefaultCellStyle.BackColor = Color.Red

                        ElseIf qgDistrictRecords.Rows(gridRow.Index).Cells("colBatchChanged").Value = "Original" Then

                            gridRow.DefaultCellStyle.BackColor = qgDistrictRecords.DefaultCellStyle.BackColor
                            qgDistrictRecords.Rows(gridRow.Index).Cells("colEnableBatch").Style.BackColor = qgDistrictRecords.DefaultCellStyle.BackColor
                            qgDistrictRecords.Rows(gridRow.Index).Cells("colAllowRev").Style.BackColor = qgDistrictRecords.DefaultCellStyle.BackColor

                        Else
                            gridRow.DefaultCellStyle.BackColor = Color.Red

                        End If

                    Else

                        If qgDistrictRecords.Rows(gridRow.Index).Cells("colBatchChanged").Value = "Success" Then
                            gridRow.DefaultCellStyle.BackColor = Color.LightBlue
                            qgDistrictRecords.Rows(gridRow.Index).Cells("colEnableBatch").Style.BackColor = Color.LightBlue
                            qgDistrictRecords.Rows(gridRow.Index).Cells("colAllowRev").Style.BackColor = Color.LightBlue

                        ElseIf qgDistrictRecords.Rows(gridRow.Index).Cells("colBatchChanged").Value = "Failed" Then

                            gridRow.DefaultCellStyle.BackColor = Color.Red

                        ElseIf qgDistrictRecords.Rows(gridRow.Index).Cells("colBatchChanged").Value = "Original" Then

                            gridRow.DefaultCellStyle.BackColor = qgDistrictRecords.AlternatingRowsDefaultCellStyle.BackColor
                            qgDistrictRecords.Rows(gridRow.Index).Cells("colEnableBatch").Style.BackColor = qgDistrictRecords.AlternatingRowsDefaultCellStyle.BackColor
                            qgDistrictRecords.Rows(gridRow.Index).Cells("colAllowRev").Style.BackColor = qgDistrictRecords.AlternatingRowsDefaultCellStyle.BackColor
                        Else

                            gridRow.DefaultCellStyle.BackColor = Color.Red

                        End If
                    End If
                Next
            End If


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Answering No neither saves nor rejects the edits; in either case the search below rebinds
    ''' the grid and zeroes the count.
    ''' </summary>
    Private Sub qcbAllDistricts_CheckedChanged(sender As Object, e As EventArgs) Handles qcbAllDistricts.CheckedChanged
        ' Pending edits get the save prompt that a change of district gives.
        If tsbReturn.Enabled AndAlso MsgBox("Do you want to save changes?", MsgBoxStyle.YesNo, "Save Changes?") = MsgBoxResult.Yes Then Call cmdSave("Stay")
        ' Checked loads every district through the "All" case, with the combo disabled. Unchecked
        ' reloads one district, which InvokeDistrictSearch takes from the combo selection rather
        ' than from UserDiNo.
        If qcbAllDistricts.Checked Then
            cboDistricts.Enabled = False
            Call InvokeDistrictSearch("All")

        Else
            cboDistricts.Enabled = True
            Call InvokeDistrictSearch(TELTANORClass.UserDiNo)

        End If

    End Sub

    ''' <summary>
    ''' Counts each edited row once. The first change in a row marks the changed cell with
    ''' Fixed_Column_Color, and later changes in that row are skipped while its colEnableBatch or
    ''' colAllowRev cell holds the mark. Editing colEnableBatch and then colAllowRev in one row
    ''' gives a recsChanged of 1, not 2.
    ''' </summary>
    Private Sub qgDistrictRecords_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgDistrictRecords.CurrentCellDirtyStateChanged
        Dim grid As TELTANORGridNET
        Dim rowNum As Integer
        Dim colNum As Integer

        grid = sender

        rowNum = qgDistrictRecords.GetCurrentRow
        colNum = qgDistrictRecords.GetCurrentColumn
        If Not booFirstTimeLoad Then
            ' Only a current cell whose row and column indices are both non-negative is counted.
            If colNum > -1 And rowNum > -1 Then
                If grid.Rows(rowNum).Cells("colEnableBatch").Style.BackColor = Fixed_Column_Color Or
                    grid.Rows(rowNum).Cells("colAllowRev").Style.BackColor = Fixed_Column_Color Then
                    ' Do nothing
                Else
                    tsbReturn.Enabled = True
                    tsbSave.Enabled = True
                    recsChanged += 1
                    _SSManager.DataAccessModePanel.Visible = True
                    _SSManager.DataAccessModePanel.Text = recsChanged & " rows changed"
                    ' Only the current column's cell is marked; cmdSave picks up the row only if
                    ' the marked cell is colEnableBatch or colAllowRev.
                    grid.Rows(rowNum).Cells(colNum).Style.BackColor = Fixed_Column_Color

                End If
            End If
        End If

    End Sub

End Class
