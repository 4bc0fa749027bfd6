' Gives the batch screens access to an attachment service through one shared ServiceWrapper, and
' loads access rights per document type once, when the class is first used. Each public call
' creates the wrapper if needed and connects once under the fixed application name. It then pumps
' messages until the ChannelOpened event fires and forwards the request with the stored token and
' the fixed application ID. The shared flags, which the two channel event handlers update, let
' every caller reuse one connection and token.
Imports TELTANORSystem.WCFServices.Wrappers
Imports TELTANORSystem.WCFServices.Wrappers.MarshallerObjects
Public Class AttachmentsManager
    ''' <summary>
    ''' Token returned by Connect and passed to every later service call and to Disconnect; it stays
    ''' Nothing until the first connect.
    ''' </summary>
    Private Shared appToken As String
    ''' <summary>
    ''' WithEvents binds the Handles clauses below to whatever instance is assigned here.
    ''' </summary>
    Private Shared WithEvents serviceWrapper As ServiceWrapper
    ''' <summary>
    ''' Set before Connect and cleared only by the ChannelOpened handler, which is what ends the
    ''' wait loops.
    ''' </summary>
    Private Shared Connecting As Boolean
    Private Shared Disconnecting As Boolean
    Private Shared Connected As Boolean
    Private Shared Disconnected As Boolean
    Private Const AppName As String = "APBatch"

    ''' <summary>
    ''' The access types for both Admin Level and module specific Level.
    ''' </summary>
    ''' <remarks>Access to the Attachments Module is handled using the User Security Form.</remarks>
    Public Structure AttachmentAccess
        Public HasAccess As Boolean
        Public IsReadOnly As Boolean
    End Structure

    Private Shared _USERSEC_ATTACH As New USERSEC_ATTACH()

    ''' <summary>
    ''' Document types whose rights are read in the shared constructor; currently only "BA".
    ''' </summary>
    Private Shared ReadOnly DocTypes() As String = {"BA"}

    ''' <summary>
    ''' Filled once by the shared constructor, keyed by document type.
    ''' </summary>
    Private Shared AttachmentAccessDic As New Dictionary(Of String, AttachmentAccess)

    Private Shared ReadOnly ApplicationID As AttachmentAppID = AttachmentAppID.APBATCH


    Shared Sub New()
        ' An error while reading rights leaves Array.ForEach and is resumed after it, so that type
        ' and any later ones stay out of the dictionary and get no access.
        On Error Resume Next
        Array.ForEach(DocTypes,
                      Sub(t)

                          Dim attachmentAccessDef As New AttachmentAccess
                          attachmentAccessDef.HasAccess = _USERSEC_ATTACH(t)
                          attachmentAccessDef.IsReadOnly = _USERSEC_ATTACH.ViewOnly(t)

                          AttachmentAccessDic.Add(t, attachmentAccessDef)

                      End Sub)

    End Sub

    ''' <summary>
    ''' Returns the default structure, with both flags False, unless the proxy check passes and the
    ''' type was loaded. For example, "BA" yields the stored rights, while "XY" yields HasAccess
    ''' False.
    ''' </summary>
    Public Shared Function GetAttachmentAccessForModule(ByVal docType As String) As AttachmentAccess
        Dim myAccess As New AttachmentAccess

        If _MySocketProxy.IsQDBI AndAlso AttachmentAccessDic.ContainsKey(docType) Then
            myAccess = AttachmentAccessDic(docType)
        End If

        Return myAccess
    End Function

    Public Shared Sub LaunchAttachmentTool(ByVal docType As AttachmentDocType, ByVal DiNo As String, ByVal fy As String, ByVal Id As String)
        On Error Resume Next

        If InitServiceWrapper() Then

            ' Connect is issued only until a ChannelOpened event has set Connected; after that,
            ' the cached appToken is reused.
            If Not Connected Then
                Connecting = True
                appToken = serviceWrapper.Connect(AppName)
                ' Pumps the message loop so the ChannelOpened handler can run and clear
                ' Connecting. The call blocks here until that event has fired or Connect failed.
                While Connecting And Err.Number = 0
                    Application.DoEvents()
                End While
            End If
            serviceWrapper.GetAttachment(appToken, ApplicationID, docType, Id, DiNo, fy)
        Else
            MessageBox.Show("Failed to connect to TELTANOR/OASIS Services. Please try restarting Controlcenter.",
                                   "TELTANOR/OASIS Service unreachable",
                                   MessageBoxButtons.OK,
                                   MessageBoxIcon.Error)
        End If
    End Sub
    ''' <summary>
    ''' Returns an empty AttachmentLookupdata when the wrapper can't be created or the call raises,
    ''' because errors are resumed and retVal keeps its initial value.
    ''' </summary>
    Public Shared Function GetAttachmentsList(ByVal docType As AttachmentDocType, ByVal DiNo As String, ByVal fy As String, ByVal Id As String) As AttachmentLookupdata
        Dim retVal As New AttachmentLookupdata
        On Error Resume Next
        If InitServiceWrapper() Then

            If Not Connected Then
                Connecting = True
                appToken = serviceWrapper.Connect(AppName)
                While Connecting And Err.Number = 0
                    Application.DoEvents()
                End While
            End If
            retVal = serviceWrapper.GetAttachmentsList(appToken, ApplicationID, docType, Id, DiNo, fy)
        Else
            MessageBox.Show("Failed to connect to TELTANOR/OASIS Services. Please try restarting Controlcenter.",
                                   "TELTANOR/OASIS Service unreachable",
                                   MessageBoxButtons.OK,
           MessageBoxIcon.Error)

        End If
        Return retVal
    End Function
    ''' <summary>
    ''' Returns 0 on any failure and, unlike the other calls, shows no message.
    ''' </summary>
    Public Shared Function GetAttachmentsCount(ByVal docType As AttachmentDocType, ByVal DiNo As String, ByVal fy As String, ByVal Id As String) As Integer
        On Error Resume Next
        Dim ncount As Integer = 0
        If InitServiceWrapper() Then

            If Not Connected Then
                Connecting = True
                appToken = serviceWrapper.Connect(AppName)
                While Connecting And Err.Number = 0
                    Application.DoEvents()
                End While

            End If
            ncount = serviceWrapper.GetAttachmentsCount(appToken, ApplicationID, docType, Id, DiNo, fy)
        End If
        Return ncount
    End Function
    ''' <summary>
    ''' Uses the same connect-and-wait sequence, then asks the service to show the attachment at
    ''' attachmentIdx for the given keys.
    ''' </summary>
    Public Shared Sub DisplayAttachment(ByVal docType As AttachmentDocType, ByVal DiNo As String, ByVal fy As String, ByVal Id As String, ByVal attachmentIdx As Integer)

        On Error Resume Next

        If InitServiceWrapper() Then

            If Not Connected Then
                Connecting = True
                appToken = serviceWrapper.Connect(AppName)
                While Connecting And Err.Number = 0
                    Application.DoEvents()
                End While
            End If
            serviceWrapper.DisplayAttachment(appToken, ApplicationID, docType, Id, DiNo, fy, attachmentIdx)
        Else
            MessageBox.Show("Failed to connect to TELTANOR/OASIS Services. Please try restarting Controlcenter.",
                                  "TELTANOR/OASIS Service unreachable",
                                  MessageBoxButtons.OK,
          MessageBoxIcon.Error)

        End If
    End Sub

    ''' <summary>
    ''' Returns False only when no wrapper was ever created; otherwise it returns True whatever the
    ''' service call did.
    ''' </summary>
    Friend Shared Function Disconnect() As Boolean

        On Error Resume Next
        If serviceWrapper Is Nothing Then Return False
        Disconnecting = True
        serviceWrapper.Disconnect(appToken)
        Return True

    End Function
    ''' <summary>
    ''' Creates the wrapper at most once. A nonzero Err.Number after New means creation failed, so
    ''' callers show their error message and the next call tries again.
    ''' </summary>
    Private Shared Function InitServiceWrapper() As Boolean
        On Error Resume Next
        If serviceWrapper Is Nothing Then
            serviceWrapper = New ServiceWrapper
            If Err.Number Then
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Marks the channel as closed and ends the disconnect started in Disconnect.
    ''' </summary>
    Private Shared Sub serviceWrapper_ChannelClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles serviceWrapper.ChannelClosed
        Disconnected = True
        Disconnecting = False
    End Sub

    ''' <summary>
    ''' Clearing Connecting lets the wait loops in the public methods exit.
    ''' </summary>
    Private Shared Sub serviceWrapper_ChannelOpened(ByVal sender As Object, ByVal e As System.EventArgs) Handles serviceWrapper.ChannelOpened
        Connected = True
        Connecting = False
    End Sub

End Class
