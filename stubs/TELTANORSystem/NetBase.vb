' Stand-in for the vendor framework TELTANORSystem (not the vendor's code): start-up, session,
' settings, user security, master files, the socket proxy and the small services AP Batch
' Maintenance calls, written from its callers. The services answer from StandInServer.
Imports System.IO
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures

Namespace TELTANORNetBase

    Public Interface ISocketCallback
        Sub SCK_CB_ErrorInfo(ByVal sender As Object, ByRef lngErrorNum As Integer, ByVal strErrorInformation As String)
        Sub SCK_CB_ProcessCommand(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Sub SCK_CB_ServerTimedOut(ByVal sender As Object)
    End Interface

    Public Interface IXDSCallBack
        Sub XDS_CB_BadSessionID(ByVal sender As Object)
        Sub XDS_CB_DoneGettingMF(ByVal sender As Object)
        Sub XDS_CB_DoneGettingSettings(ByVal sender As Object, ByVal settingsEntry() As QSSXDSProxy.SettingsEntryNET)
        Sub XDS_CB_DoneUpdatingSettings(ByVal sender As Object)
        Sub XDS_CB_MFStatus(ByVal sender As Object, ByVal currFileName As String)
        Sub XDS_CB_RequestSettingsStatus(ByVal sender As Object)
    End Interface

    Public Interface IServerStatus
        Sub NotifyClient(ByVal sender As Object, ByVal Msg As String)
        Sub NotifyCloseProgress(ByVal sender As Object)
        Sub NotifyStartProgress(ByVal sender As Object)
        Sub NotifyProgress(ByVal sender As Object, ByVal percentage As Integer, ByVal Msg As String)
    End Interface

    Public Interface IServerTimerCallBack
        Sub Tick()
    End Interface

    ''' <summary>
    ''' Start-up steps. The session is chosen by the SID on the command line; the server is the
    ''' in-process StandInServer, so the PORT is kept but not used.
    ''' </summary>
    Public Class TELTANORStartup
        Private Shared _ClientSocket As TELTANORSocketProxy

        Public Shared ReadOnly Property ClientSocket() As TELTANORSocketProxy
            Get
                Return _ClientSocket
            End Get
        End Property

        Public Shared Sub TELTANORStartUp(ByVal skipControlCenter As Boolean, ByVal options As Integer)
            StandInData.Load()
            Dim sid As String = Nothing
            TELTANORGlobal.CmdLineDictionary.TryGetValue("SID", sid)
            If sid Is Nothing OrElse Not StandInData.Sessions.ContainsKey(sid) Then
                If TELTANORGlobal.XDSCallBack IsNot Nothing Then TELTANORGlobal.XDSCallBack.XDS_CB_BadSessionID(Nothing)
                Throw New ApplicationException("Unknown session ID """ & sid & """.")
            End If
            TELTANORClass.Session = StandInData.Sessions(sid)
        End Sub

        ''' <summary>The control center cannot be had; nothing to set up.</summary>
        Public Shared Sub SetupQCC()
        End Sub

        Public Sub SetupComms(ByVal taskInfo As ServerTaskInfo, ByVal server As String, ByVal application As String)
            _ClientSocket = New TELTANORSocketProxy(TELTANORClass.Session.ServerDataType)
            _ClientSocket.TaskInfo = taskInfo
        End Sub

        Public Shared Sub GetSettings(ByVal userName As String, ByVal app As String, ByVal appModule As String, ByVal task As String)
            Dim entries As New List(Of QSSXDSProxy.SettingsEntryNET)
            If StandInData.Settings.ContainsKey(userName) Then entries.AddRange(StandInData.Settings(userName))
            TELTANORGlobal.XDSCallBack.XDS_CB_DoneGettingSettings(Nothing, entries.ToArray)
        End Sub
    End Class

    ''' <summary>
    ''' The client side of the application server. SendCommand hands the command to the in-process
    ''' StandInServer, whose replies come back at once through the registered ISocketCallback.
    ''' </summary>
    Public Class TELTANORSocketProxy

        Public Class MessageHeaderNET
            Public strStatus As String
            Public strRec_Size As String
        End Class

        Public Enum ServerRequestStatus
            RequestOK
        End Enum

        Private ReadOnly _ServerDataType As String
        Public TaskInfo As ServerTaskInfo

        Public Sub New(ByVal serverDataType As String)
            _ServerDataType = serverDataType
        End Sub

        Public ReadOnly Property ServerDataType() As String
            Get
                Return _ServerDataType
            End Get
        End Property

        Public ReadOnly Property IsQDBI() As Boolean
            Get
                Return _ServerDataType = "QDBI"
            End Get
        End Property

        Public Sub SendCommand(ByVal command As ServerCommandInfo)
            StandInServer.Receive(Me, command)
        End Sub

        ''' <summary>Passes one reply (01 start, 02 record, 03 done, 04 none or refused) to the callback.</summary>
        Friend Sub Reply(ByVal status As String, ByVal recSize As Integer, ByVal info As String)
            Dim MH As New MessageHeaderNET
            MH.strStatus = status
            MH.strRec_Size = CStr(recSize)
            TELTANORGlobal.SocketCallBack.SCK_CB_ProcessCommand(Me, MH, info, ServerRequestStatus.RequestOK)
        End Sub
    End Class

    Public NotInheritable Class TELTANORGlobal
        Public Shared CmdLineDictionary As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Public Shared ApplicationFriendlyName As String = ""
        Friend Shared SocketCallBack As ISocketCallback
        Friend Shared XDSCallBack As IXDSCallBack
        Friend Shared ServerTimerCallBack As IServerTimerCallBack
        Friend Shared ServerStatusCallBack As IServerStatus
        Friend Shared Terminator As Form

        Public Shared Function GetTELTANORStringRes(ByVal key As String) As String
            StandInData.Load()
            Return StandInData.Resources(key)
        End Function

        Public Shared Sub RegisterTerminator(ByVal form As Form)
            Terminator = form
        End Sub

        Public Shared Sub RegisterSocketCallBack(ByVal callBack As ISocketCallback)
            SocketCallBack = callBack
        End Sub

        Public Shared Sub RegisterXDSCallBack(ByVal callBack As IXDSCallBack)
            XDSCallBack = callBack
        End Sub

        Public Shared Sub RegisterServerTimerCallBack(ByVal callBack As IServerTimerCallBack)
            ServerTimerCallBack = callBack
        End Sub

        Public Shared Sub RegisterClientServerStatusCallBack(ByVal callBack As IServerStatus)
            ServerStatusCallBack = callBack
        End Sub

        ''' <summary>Writes the message on the main form's status strip.</summary>
        Public Shared Sub AddStatus(ByVal level As Integer, ByVal msg As String)
            If TELTANORClass.MainForm IsNot Nothing Then TELTANORStatusStripManager.setStatusMessage(TELTANORClass.MainForm, msg)
        End Sub

        Public Shared Sub ShowProgress(ByVal title As String, ByVal msg As String, ByVal percent As Integer, ByVal topMost As Boolean)
            ProgressWindow.ShowProgress(title, msg, percent)
        End Sub

        Public Shared Sub CloseProgress()
            ProgressWindow.CloseProgress()
        End Sub

        ''' <summary>The vendor's icons are not here: every key gives the same blank placeholder, a framed white square.</summary>
        Public Shared Function GetTELTANORIcon(ByVal key As String) As Icon
            Using bmp As New Bitmap(16, 16)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.FillRectangle(Brushes.White, 1, 1, 14, 14)
                    g.DrawRectangle(Pens.Gray, 1, 1, 13, 13)
                End Using
                Return Icon.FromHandle(bmp.GetHicon())
            End Using
        End Function
    End Class

    ''' <summary>The signed-in user of the session chosen at start-up.</summary>
    Public NotInheritable Class TELTANORClass
        Friend Shared Session As StandInData.SessionInfo
        Friend Shared MainForm As Form

        Public Shared Sub RegisterMainForm(ByVal form As Form)
            MainForm = form
        End Sub

        Public Shared ReadOnly Property UserName() As String
            Get
                Return Session.UserName
            End Get
        End Property

        Public Shared ReadOnly Property UserYear() As String
            Get
                Return Session.Year
            End Get
        End Property

        Public Shared ReadOnly Property UserDiNo() As String
            Get
                Return Session.District
            End Get
        End Property

        ''' <summary>The slice (1-based start, length) of the user's security item; "" when the user has none.</summary>
        Public Shared Function ProcessRequestForUSERSEC(ByVal item As String, ByVal start As Integer, ByVal length As Integer) As String
            Dim value As String = Nothing
            If Not StandInData.UserSecurity.TryGetValue(Session.UserName & "|" & item, value) Then Return ""
            Return Mid(value, start, length)
        End Function
    End Class

    ''' <summary>Logs exceptions to a file and tells the user; there is no mail service here.</summary>
    Public NotInheritable Class TELTANORExceptionManager
        Public Shared ReadOnly Property LogFile() As String
            Get
                Return Path.Combine(Path.GetTempPath(), "CYNOTOR-exceptions.log")
            End Get
        End Property

        Public Shared Function GetExceptionDetail(ByVal ex As Exception) As String
            Return ex.ToString
        End Function

        Public Shared Sub LogException(ByVal ex As Exception, ByVal showMessage As Boolean)
            File.AppendAllText(LogFile, Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & GetExceptionDetail(ex) & Environment.NewLine)
            If showMessage Then MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Sub

        Public Shared Sub EmailException(ByVal ex As Exception)
            LogException(New ApplicationException("Not e-mailed: there is no mail service in the stand-in.", ex), False)
        End Sub

        Public Shared Sub TELTANORUnhandledApplicationExceptionHandler(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
            Dim ex As Exception = TryCast(e.ExceptionObject, Exception)
            If ex Is Nothing Then ex = New ApplicationException(CStr(e.ExceptionObject))
            Report(ex)
        End Sub

        Public Shared Sub TELTANORThreadExceptionHandler(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
            Report(e.Exception)
        End Sub

        Private Shared Sub Report(ByVal ex As Exception)
            Try
                LogException(ex, False)
                MsgBox("An exception has occurred in the program:" & vbCrLf & ex.Message & vbCrLf & vbCrLf & "It was logged to " & LogFile, MsgBoxStyle.Critical)
            Catch
            End Try
        End Sub
    End Class

    ''' <summary>Reads KEY=VALUE words from the command line.</summary>
    Public NotInheritable Class TELTANORCommandLineParser
        Private Shared _KeyPairs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>False, keeping the last good pairs, when a word is not KEY=VALUE with a key.</summary>
        Public Shared Function ParseCmdLineString(ByVal cmdLine As String) As Boolean
            Dim pairs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each word As String In Split(Trim(cmdLine), " ")
                If word = "" Then Continue For
                Dim eq As Integer = InStr(word, "=")
                If eq < 2 Then Return False
                pairs(Left(word, eq - 1).ToUpper) = Mid(word, eq + 1)
            Next
            _KeyPairs = pairs
            Return True
        End Function

        Public Shared Function GetCmdLineKeyPairs() As Dictionary(Of String, String)
            Return New Dictionary(Of String, String)(_KeyPairs, StringComparer.OrdinalIgnoreCase)
        End Function
    End Class

    Public NotInheritable Class CoreRoutines
        Public Shared Function BlankStringValue(ByVal value As String) As Boolean
            Return value Is Nothing OrElse value.Trim = ""
        End Function

        ''' <summary>Pads with padChar, or cuts, to exactly length characters; padRight False pads on the left.</summary>
        Public Shared Function GetFixedLengthString(ByVal value As String, ByVal length As Integer, ByVal padChar As Char, ByVal padRight As Boolean) As String
            If value Is Nothing Then value = ""
            If padRight Then Return value.PadRight(length, padChar).Substring(0, length)
            Return value.PadLeft(length, padChar).Substring(value.PadLeft(length, padChar).Length - length)
        End Function
    End Class

    ''' <summary>
    ''' Settings and master files. A master file is filtered by its selection, listed as its list
    ''' fields and tagged by its tag fields, then kept by name for the program.
    ''' </summary>
    Public NotInheritable Class QSSXDSProxy

        Public Class SettingsEntryNET
            Public Name As String
            Public Value As String
        End Class

        Private Shared ReadOnly _Requested As New List(Of String)
        Private Shared ReadOnly _MasterFiles As New Dictionary(Of String, Dictionary(Of String, Object))

        ''' <summary>The lists kept by AddToMasterFileDictionary: list text to tag, by name.</summary>
        Public Shared ReadOnly Property MasterFileDictionary() As Dictionary(Of String, Dictionary(Of String, Object))
            Get
                Return _MasterFiles
            End Get
        End Property

        Public Shared Sub AddMF(ByVal fileName As String, ByVal key As String)
            _Requested.Add(fileName)
        End Sub

        Public Shared Sub GetRequestedMF()
            For Each fileName As String In _Requested
                TELTANORGlobal.XDSCallBack.XDS_CB_MFStatus(Nothing, fileName)
            Next
            _Requested.Clear()
            TELTANORGlobal.XDSCallBack.XDS_CB_DoneGettingMF(Nothing)
        End Sub

        ''' <summary>Keeps the records whose field, as the slice (start, length) of value, equals that slice; blank value keeps all.</summary>
        Public Shared Function SetSelection(ByVal field As String, ByVal value As String, ByVal start As Integer, ByVal length As Integer, ByVal format As String, ByVal enabled As Boolean) As String()
            Return New String() {field, Mid(value, start, length)}
        End Function

        ''' <summary>A list of field, separator, second field; the first field is formatted with format.</summary>
        Public Shared Function SetListDisplay(ByVal field As String, ByVal start As Integer, ByVal length As Integer, ByVal separator As String, ByVal format As String, ByVal secondField As String) As String()
            Return New String() {field, separator, format, secondField}
        End Function

        Public Shared Sub SetupMF(ByVal fileName As String, ByVal listName As String, ByVal definition As Dictionary(Of String, Object))
            For Each key As String In New String() {"SetSelectionNet01", "ListFieldsNET", "TagFieldsNET"}
                If Not definition.ContainsKey(key) Then Throw New ArgumentException("Master file " & listName & " lacks " & key)
            Next
        End Sub

        ''' <summary>The records of the template's kind, filtered and listed as the definition says: list text to tag.</summary>
        Public Shared Function ReturnMFAsObjectDictionary(ByVal definition As Dictionary(Of String, Object), ByVal template As Object, ByVal serverDataType As String) As Dictionary(Of String, Object)
            Dim sel As String() = definition("SetSelectionNet01")
            Dim result As New Dictionary(Of String, Object)
            For Each record As Object In StandInData.MasterFileRecords(template)
                If sel(1).Trim <> "" AndAlso CStr(CallByName(record, sel(0), CallType.Get)) <> sel(1) Then Continue For
                result(ListText(record, definition("ListFieldsNET"))) = ListText(record, definition("TagFieldsNET"))
            Next
            Return result
        End Function

        Private Shared Function ListText(ByVal record As Object, ByVal spec As String()) As String
            Dim text As String = CStr(CallByName(record, spec(0), CallType.Get))
            If IsNumeric(text) AndAlso spec(2) <> "" Then text = Format(CInt(text), spec(2))
            If spec(3) <> "" Then text &= spec(1) & CStr(CallByName(record, spec(3), CallType.Get))
            Return text
        End Function

        Public Shared Sub AddToMasterFileDictionary(ByVal listName As String, ByVal list As Dictionary(Of String, Object))
            _MasterFiles(listName) = list
        End Sub
    End Class

End Namespace
