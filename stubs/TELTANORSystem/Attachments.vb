' Stand-in for the vendor framework TELTANORSystem (not the vendor's code): the attachment service
' and its tool cannot be had, so this is a plain working replacement that keeps attachments as
' files in a folder, written from how AP Batch Maintenance's AttachmentsManager calls it.
Imports System.IO
Imports TELTANORSystem.WCFServices.Wrappers.MarshallerObjects

Namespace WCFServices.Wrappers.MarshallerObjects

    Public Enum AttachmentAppID
        APBATCH
    End Enum

    Public Enum AttachmentDocType
        BA
    End Enum

    ''' <summary>The attachments of one document.</summary>
    Public Class AttachmentLookupdata
        Public Sub New()
        End Sub

        ''' <summary>Names of the attached files, in the order DisplayAttachment's index uses.</summary>
        Public ReadOnly Property FileNames As New List(Of String)
    End Class

End Namespace

Namespace WCFServices.Wrappers

    ''' <summary>
    ''' The attachment service. A document's attachments are the files in
    ''' AttachmentsFolder\appId\docType\diNo\fy\id.
    ''' </summary>
    Public Class ServiceWrapper

        ''' <summary>Root folder of all attachments.</summary>
        Public Shared Property AttachmentsFolder As String =
            Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "attachments")

        ''' <summary>Asks the user for a file to attach; Nothing when cancelled. Tests replace it.</summary>
        Public Shared Property PickFile As Func(Of String) = AddressOf AskForFile

        Public Event ChannelOpened As EventHandler
        Public Event ChannelClosed As EventHandler

        Public Sub New()
        End Sub

        ''' <summary>Opens a channel for the application and returns its token.</summary>
        Public Function Connect(ByVal appName As String) As String
            Dim token As String = Guid.NewGuid().ToString()
            RaiseEvent ChannelOpened(Me, EventArgs.Empty)
            Return token
        End Function

        Public Sub Disconnect(ByVal token As String)
            RaiseEvent ChannelClosed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The attachment tool: copies a file the user picks into the document's folder.</summary>
        Public Sub GetAttachment(ByVal token As String, ByVal appId As AttachmentAppID, ByVal docType As AttachmentDocType,
                                 ByVal id As String, ByVal diNo As String, ByVal fy As String)
            Dim source As String = PickFile.Invoke()
            If String.IsNullOrEmpty(source) Then Return
            Dim folder As String = DocumentFolder(appId, docType, id, diNo, fy)
            Directory.CreateDirectory(folder)
            Dim name As String = Path.GetFileNameWithoutExtension(source)
            Dim ext As String = Path.GetExtension(source)
            Dim target As String = Path.Combine(folder, name & ext)
            Dim n As Integer = 1
            While File.Exists(target)
                n += 1
                target = Path.Combine(folder, name & " (" & n & ")" & ext)
            End While
            File.Copy(source, target)
        End Sub

        Public Function GetAttachmentsList(ByVal token As String, ByVal appId As AttachmentAppID, ByVal docType As AttachmentDocType,
                                           ByVal id As String, ByVal diNo As String, ByVal fy As String) As AttachmentLookupdata
            Dim result As New AttachmentLookupdata
            Dim folder As String = DocumentFolder(appId, docType, id, diNo, fy)
            If Directory.Exists(folder) Then
                For Each f As String In Directory.GetFiles(folder)
                    result.FileNames.Add(Path.GetFileName(f))
                Next
                result.FileNames.Sort(StringComparer.OrdinalIgnoreCase)
            End If
            Return result
        End Function

        Public Function GetAttachmentsCount(ByVal token As String, ByVal appId As AttachmentAppID, ByVal docType As AttachmentDocType,
                                            ByVal id As String, ByVal diNo As String, ByVal fy As String) As Integer
            Return GetAttachmentsList(token, appId, docType, id, diNo, fy).FileNames.Count
        End Function

        ''' <summary>Shows attachment number attachmentIdx (from 0) in a window of its own.</summary>
        Public Sub DisplayAttachment(ByVal token As String, ByVal appId As AttachmentAppID, ByVal docType As AttachmentDocType,
                                     ByVal id As String, ByVal diNo As String, ByVal fy As String, ByVal attachmentIdx As Integer)
            Dim names As List(Of String) = GetAttachmentsList(token, appId, docType, id, diNo, fy).FileNames
            If attachmentIdx < 0 OrElse attachmentIdx >= names.Count Then Return
            Dim file As String = Path.Combine(DocumentFolder(appId, docType, id, diNo, fy), names(attachmentIdx))

            Dim viewer As New Form With {.Text = names(attachmentIdx), .Size = New Size(640, 480),
                                         .StartPosition = FormStartPosition.CenterScreen}
            Dim picture As Image = LoadImage(file)
            If picture IsNot Nothing Then
                viewer.Controls.Add(New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom, .Image = picture})
                AddHandler viewer.FormClosed, Sub() picture.Dispose()
            Else
                viewer.Controls.Add(New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True,
                                                      .ScrollBars = ScrollBars.Both, .WordWrap = False,
                                                      .Text = IO.File.ReadAllText(file)})
            End If
            viewer.Show()
        End Sub

        ''' <summary>The image in the file, or Nothing if it is not one. The file is not kept open.</summary>
        Private Shared Function LoadImage(ByVal file As String) As Image
            Try
                Using stream As New MemoryStream(IO.File.ReadAllBytes(file)), img As Image = Image.FromStream(stream)
                    Return New Bitmap(img)
                End Using
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Private Shared Function DocumentFolder(ByVal appId As AttachmentAppID, ByVal docType As AttachmentDocType,
                                               ByVal id As String, ByVal diNo As String, ByVal fy As String) As String
            Return Path.Combine(AttachmentsFolder, appId.ToString(), docType.ToString(), Part(diNo), Part(fy), Part(id))
        End Function

        ''' <summary>A folder name from a key part: trimmed, and "_" when blank.</summary>
        Private Shared Function Part(ByVal s As String) As String
            s = If(s, "").Trim()
            Return If(s = "", "_", s)
        End Function

        Private Shared Function AskForFile() As String
            Using dlg As New OpenFileDialog With {.Title = "Attach a file"}
                If dlg.ShowDialog() = DialogResult.OK Then Return dlg.FileName
                Return Nothing
            End Using
        End Function

    End Class

End Namespace
