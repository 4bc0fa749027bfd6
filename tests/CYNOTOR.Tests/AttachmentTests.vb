Imports System.IO
Imports TELTANORSystem.WCFServices.Wrappers
Imports TELTANORSystem.WCFServices.Wrappers.MarshallerObjects

Public Class AttachmentTests

  <Fact>
  Public Sub AttachedFileIsCountedListedAndDisplayed()
    ' A unique name each run keeps an earlier run's leftover file from matching the IndexOf lookup
    ' or the form title checked below.
    Dim source As String = Path.Combine(Path.GetTempPath(), "invoice-" & Guid.NewGuid.ToString("N") & ".txt")
    Dim name As String = Path.GetFileName(source)
    ' The current picker is saved so Finally can put it back, because PickFile is shared and other
    ' tests may read it.
    Dim pick As Func(Of String) = ServiceWrapper.PickFile
    File.WriteAllText(source, "Invoice 4711")
    Try
      ' Replacing the picker with a function that returns the temp file lets LaunchAttachmentTool
      ' attach it without a file dialog.
      ServiceWrapper.PickFile = Function() source
      Ui(Sub()
           Dim before As Integer = AttachmentsManager.GetAttachmentsCount(AttachmentDocType.BA, "80", "26", "0001")
           AttachmentsManager.LaunchAttachmentTool(AttachmentDocType.BA, "80", "26", "0001")
           ' The count is checked against the value read before, so attachments already stored
           ' under the same four keys do not affect the result.
           Assert.Equal(before + 1, AttachmentsManager.GetAttachmentsCount(AttachmentDocType.BA, "80", "26", "0001"))
           Dim idx As Integer = AttachmentsManager.GetAttachmentsList(AttachmentDocType.BA, "80", "26", "0001").FileNames.IndexOf(name)
           Assert.True(idx >= 0)
           AttachmentsManager.DisplayAttachment(AttachmentDocType.BA, "80", "26", "0001", idx)
           ' Single throws if displaying opened no form titled with the file name or more than
           ' one.
           Application.OpenForms.Cast(Of Form).Single(Function(f) f.Text = name).Close()
         End Sub)
    Finally
      ServiceWrapper.PickFile = pick
      File.Delete(source)
      ' Deletes the stored copy, whose path is the attachments folder, then APBATCH, the document
      ' type and the three keys.
      File.Delete(Path.Combine(ServiceWrapper.AttachmentsFolder, "APBATCH", "BA", "80", "26", "0001", name))
    End Try
  End Sub

  ''' <summary>
  ''' A fresh USERSEC_ATTACH reads the session user's ATTCHBA (JSMITH: 2) when item is Nothing;
  ''' other values go into its cache as Setup keeps them.
  ''' </summary>
  <Theory>
  <InlineData("QDBI", Nothing, True, False)>
  <InlineData("QDBI", "1", True, True)>
  <InlineData("QDBI", "0", False, True)>
  <InlineData("SQL", Nothing, False, False)>
  Public Sub AttachmentRightsFollowTheFirstCharacterOnQdbiOnly(ByVal server As String, ByVal item As String, ByVal enabled As Boolean, ByVal viewOnly As Boolean)
    Dim sec As New USERSEC_ATTACH
    If item IsNot Nothing Then
      Dim boxed As ValueType = sec  ' not Object: VB would copy the box when passing it
      Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
      ' SetValue writes into the boxed copy. Unboxing it back into sec afterwards is what carries
      ' the new field values into the structure.
      GetType(USERSEC_ATTACH).GetField("_Type", flags).SetValue(boxed, New String() {"BA"})
      ' With this buffer, "1" gives enabled and view-only, and "0" gives disabled but still
      ' view-only, per the theory rows.
      GetType(USERSEC_ATTACH).GetField("_TypeBuffer", flags).SetValue(boxed, New String() {item.PadRight(72)})
      sec = CType(boxed, USERSEC_ATTACH)
    End If
    ' On SQL the theory expects both checks to be False, with no cached item.
    OnServer(server, Sub()
                       Assert.Equal(enabled, sec("BA"))
                       Assert.Equal(viewOnly, sec.ViewOnly("BA"))
                     End Sub)
  End Sub

  <Theory>
  <InlineData("QDBI", "BA", True)>
  <InlineData("QDBI", "PO", False)>
  <InlineData("SQL", "BA", False)>
  Public Sub ModuleAccessIsTheUsersOnQdbiForBatchesOnly(ByVal server As String, ByVal docType As String, ByVal hasAccess As Boolean)
    OnServer(server, Sub()
                       ' Only BA on QDBI grants access. IsReadOnly is False in every case.
                       Dim access As AttachmentsManager.AttachmentAccess = AttachmentsManager.GetAttachmentAccessForModule(docType)
                       Assert.Equal(hasAccess, access.HasAccess)
                       Assert.False(access.IsReadOnly)
                     End Sub)
  End Sub

End Class
