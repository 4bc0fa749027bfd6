Public Class UserSecurityTests

  Private Const JSMITH As String = "YYYNN00018999YYYYYYYYYYYYYYYN"

  ''' <summary>Every BCUPDT field, in the order of its offsets in the user-security string.</summary>
  Private Shared Function Fields(ByVal sec As BCUPDT) As String
    With sec
      Return .access_flag & .super_user & .dist_flag & .odometer_flag & .restrict_odometer_flag & .batch_start_range & .batch_end_range &
             .add_batch_0000to8999 & .add_batch_9000to9999 & .close_batch & .audit_batch & .inspect_batch & .release_batch &
             .request_batch & .setup_batch & .reopen_batch & .rehold_batch & .void_batch & .unvoid_batch & .void_all_batches &
             .reopen_closed_batch & .modify_batch_desc & .Allow_Add_Non_Zero_Revolving_Batch
    End With
  End Function

  ''' <summary>Loaded over JSMITH's string. The fields are Shared: JSMITH's is loaded back after.</summary>
  <Theory>
  <InlineData("YYNYN02000299abcdefghijklmnop", "YYNYN02000299abcdefghijklmnop", "YYNYN02000299abcdefghijklmnop")>
  <InlineData("YNNYN02000299abcdefghijklmnop", "YNNYN02000299aNcdeNgNNNNNmnop", "YNNYN02000299abcdefghijklmnop")>
  <InlineData("NYNYY0002", "NY" & "YNN00018999YYYYYYYYYYYYYYYN", "NYNYY0002")>
  <InlineData("   ", JSMITH, JSMITH)>
  Public Sub LoadUserSecReadsByOffsetForcingNForNonSuperUsersAndStopsWhereTheStringEnds(ByVal input As String, ByVal expectedFields As String, ByVal expectedAllData As String)
    Ui(Sub()
         Dim sec As New BCUPDT
         Try
           sec.LoadUserSec(TELTANORClass.ProcessRequestForUSERSEC("BCUPDT", 1, 70))
           Assert.Equal(JSMITH, Fields(sec))
           sec.LoadUserSec(input)
           Assert.Equal(expectedFields, Fields(sec))
           Assert.Equal(expectedAllData, sec.ToString)
         Finally
           _UsersecBCUPDT.LoadUserSec(TELTANORClass.ProcessRequestForUSERSEC("BCUPDT", 1, 70))
         End Try
       End Sub)
  End Sub

  ''' <summary>CHGDIS0 and CHGDIS1, 50 characters each, with the user's district (80, from 0) on.</summary>
  <Fact>
  Public Sub ChgdisIsBothHalvesWithTheUsersDistrictOn()
    ' JSMITH's CHGDIS1 is 34 characters with 81-83 on; the code pads it to 50 and turns on 80, the user's district.
    Ui(Sub() Assert.Equal(New String("N"c, 80) & "YYYY" & New String(" "c, 16), EntryPoint._SecuritySettings("CHGDIS")))
  End Sub

End Class
