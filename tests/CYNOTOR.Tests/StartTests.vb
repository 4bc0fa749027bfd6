''' <summary>
''' Checks that the program, started once with PORT=7001 and SID=1001 and run on its own window
''' thread through Ui, reaches a visible main window with its session, user security, settings and
''' district list loaded. The second test turns off one district in the shared CHGDIS string, checks
''' that FillDistricts leaves it out, and then restores the string.
''' </summary>
Public Class StartTests

  <Fact>
  Public Sub MainReachesTheMainWindowWithTheSessionLoaded()
    Ui(Sub()
         Assert.Equal("1001", TELTANORGlobal.CmdLineDictionary("SID"))
         Assert.Equal("7001", TELTANORGlobal.CmdLineDictionary("PORT"))
         Assert.Equal("AP Batch Maintenance", EntryPoint._mainForm.Text)
         Assert.True(EntryPoint._mainForm.Visible)
         ' districts of the user's year, the user's own selected and the list open to a TASK 2 user
         Assert.Equal(New String() {"80-NORTH VALLEY USD", "81-SOUTH BAY USD", "82-EAST HILLS SD", "83-WEST MESA SD"},
                      EntryPoint._mainForm.cboDistricts.Items.Cast(Of String).ToArray)
         ' Uses the district captured when the window first showed, because later tests change the
         ' combo's selection.
         Assert.Equal("80-NORTH VALLEY USD", ShownDistrict)
         Assert.True(EntryPoint._mainForm.cboDistricts.Enabled)
         ' user security and settings
         Assert.Equal("Y", _UsersecBCUPDT.super_user)
         Assert.Equal("N", _UsersecAPDCTL.Allow_Create_Non_Zero_Revolving_Batch)
         Assert.Equal("2", strTask)
         Assert.Contains(EntryPoint._ProgramSettings, Function(s) s.Name = "82BCUPDT" AndAlso s.Value = "Y")
       End Sub)
  End Sub

  <Fact>
  Public Sub DistrictListsHoldOnlyTheDistrictsTheUsersChgdisAllows()
    Ui(Sub()
         Dim chgdis As String = EntryPoint._SecuritySettings("CHGDIS")
         Try
           ' Sets the character at zero-based index 82, district 82's flag, to "N", so "82-EAST
           ' HILLS SD" should drop from the list.
           EntryPoint._SecuritySettings("CHGDIS") = chgdis.Remove(82, 1).Insert(82, "N")
           Dim cbo As New ComboBox
           EntryPoint._mainForm.FillDistricts(cbo, "83")
           Assert.Equal(New String() {"80-NORTH VALLEY USD", "81-SOUTH BAY USD", "83-WEST MESA SD"}, cbo.Items.Cast(Of String).ToArray)
         Finally
           ' Restored in Finally because the security settings persist for every later test in the
           ' run.
           EntryPoint._SecuritySettings("CHGDIS") = chgdis
         End Try
       End Sub)
  End Sub

End Class
