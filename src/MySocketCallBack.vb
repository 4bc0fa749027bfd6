' Receives socket callbacks and republishes them as events. In NO_CACHING mode, the default of the
' public constructor, each command message is forwarded at once through NotifyProcessCommand. In
' CACHE_RECORDS mode the header status drives a batch: "01" starts it, "02" appends one record to
' Records, and "03" or "04" ends it by raising NotifyReceiveComplete, after which Records holds
' the batch. Status text goes to the main form unless SuppressStatus is set.
Imports TELTANORSystem.TELTANORNetBase
Public Class MySocketCallBack
    Implements TELTANORSystem.TELTANORNetBase.ISocketCallback

    Protected Friend Enum CACHING_MODE
        CACHE_RECORDS = 0
        NO_CACHING = 1
    End Enum

    Public Event NotifyProcessCommand(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
    Public Event NotifyErrorInfo(ByVal sender As Object, ByRef lngErrorNum As Integer, ByVal strErrorInformation As String)
    Public Event NotifyReceiveComplete(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
    Public Event NotifyServerTimeout(ByVal sender As Object)
    Private _Caching As MySocketCallBack.CACHING_MODE
    ''' <summary>
    ''' Grows by one slot per "02" message; read through Records once NotifyReceiveComplete fires.
    ''' </summary>
    Private _Records() As String
    Private _RecordsReceived As Integer = 0
    ''' <summary>
    ''' When True, the progress messages are not shown, but the final clearing of the status line
    ''' still runs.
    ''' </summary>
    Private _SuppressStatus As Boolean = False
    Public Sub New()
        Me._Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
    End Sub
    Protected Friend Sub New(ByVal pCaching As MySocketCallBack.CACHING_MODE)
        Me._Caching = pCaching
    End Sub
    Protected Friend Sub New(ByVal pCaching As MySocketCallBack.CACHING_MODE, ByVal pSuppressStatus As Boolean)
        Me._Caching = pCaching
        Me._SuppressStatus = pSuppressStatus
    End Sub

    Public ReadOnly Property Records() As String()
        Get
            Return Me._Records
        End Get
    End Property
    Protected Friend Property Caching() As MySocketCallBack.CACHING_MODE
        Get
            Return Me._Caching
        End Get
        Set(ByVal pValue As MySocketCallBack.CACHING_MODE)
            Me._Caching = pValue
        End Set
    End Property
    Protected Friend Property SuppressStatus() As Boolean
        Get
            Return Me._SuppressStatus
        End Get
        Set(ByVal value As Boolean)
            Me._SuppressStatus = value
        End Set
    End Property
    ''' <summary>
    ''' Leaves a one-slot array whose single element is Nothing, the same shape that a "01" message
    ''' produces.
    ''' </summary>
    Sub ResetRecords()

        ReDim _Records(0)

    End Sub

    Public Sub SCK_CB_ErrorInfo(ByVal sender As Object, ByRef lngErrorNum As Integer, ByVal strErrorInformation As String) Implements ISocketCallback.SCK_CB_ErrorInfo
        If Me.SuppressStatus = False Then EntryPoint._mainForm.DisplayStatus("Error occurred. Notifying Delegate..")
        RaiseEvent NotifyErrorInfo(sender, lngErrorNum, strErrorInformation)
    End Sub

    Public Sub SCK_CB_ProcessCommand(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus) Implements ISocketCallback.SCK_CB_ProcessCommand
        ' Both values are reset on every message so nothing from an earlier message carries over.
        lngReturnStat = 0
        strServerReturnMsg = ""
        ' The raw message is forwarded and the method returns early, so the status line is not
        ' cleared in this mode.
        If Me._Caching = MySocketCallBack.CACHING_MODE.NO_CACHING Then
            RaiseEvent NotifyProcessCommand(sender, MH, strInfo, ServerReqStatus)
            Exit Sub
        End If
        Select Case MH.strStatus
            Case "01"
                ' The first "02" reuses this single slot: the count becomes 1 and ReDim
                ' Preserve(0) keeps the size, so the record lands at index 0.
                _RecordsReceived = 0
                ReDim _Records(_RecordsReceived)

            Case "02"
                'Receiving Record.
                _RecordsReceived = _RecordsReceived + 1
                ' Worked example: on the third "02" the count becomes 3, the array is resized to
                ' indices 0 to 2 with earlier records kept, and the new record goes to index 2.
                ReDim Preserve _Records(_RecordsReceived - 1)
                _Records(_RecordsReceived - 1) = strInfo
                If Me.SuppressStatus = False Then EntryPoint._mainForm.DisplayStatus("Receiving records..")

            Case "03"
                'Retrieval of records complete.
                If Me.SuppressStatus = False Then EntryPoint._mainForm.DisplayStatus("Received all records. Notifying Delegate..")
                ' 3 marks a complete batch and 4 marks an empty result; in both cases the server's
                ' closing text is kept.
                lngReturnStat = 3 'Complete
                strServerReturnMsg = strInfo
                RaiseEvent NotifyReceiveComplete(sender, MH, strInfo, ServerReqStatus)
            Case "04"
                If Me.SuppressStatus = False Then EntryPoint._mainForm.DisplayStatus("No records found. Informing Delegate..")
                lngReturnStat = 4 'No Records.
                strServerReturnMsg = strInfo
                RaiseEvent NotifyReceiveComplete(sender, MH, strInfo, ServerReqStatus)

        End Select
        ' Runs after every cached message, including unrecognised status codes, and ignores
        ' SuppressStatus.
        EntryPoint._mainForm.DisplayStatus("")
    End Sub

    Public Sub SCK_CB_ServerTimedOut(ByVal sender As Object) Implements ISocketCallback.SCK_CB_ServerTimedOut
        RaiseEvent NotifyServerTimeout(sender)
    End Sub

End Class
