' Starts the Windows Forms application and blocks until its server data has arrived. main installs
' exception handlers, builds the command-line dictionary and registers the main form and four
' callback objects. It then starts communications and requests settings, user security and master
' files. The module flags _SettingsReceived and _MasterfilesReceived link the XDS callback
' handlers to main's message-pumping wait loops, so the order is fixed: request settings, wait,
' read security, request master files, wait, run the form. GetUserSecurity fills
' _SecuritySettings, and SplitRecords cuts strings into fixed-length pieces.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports System.Text
Imports System.Threading
Imports System.Windows.Forms
Imports TELTANORSystem.GUI


Module EntryPoint

    Friend Const EMP_EXT_REF_LEN As Integer = 6
    ''' <summary>
    ''' Consecutive indexes from 0 to 14. Each state has a plain value at an even number and its _D
    ''' variant at the next odd number, with TREE_MACRONODE alone at 14.
    ''' </summary>
    Friend Const TREE_SUBMENU As Integer = 0
    Friend Const TREE_SUBMENU_D As Integer = 1
    Friend Const TREE_LOCKED As Integer = 2
    Friend Const TREE_LOCKED_D As Integer = 3
    Friend Const TREE_NOACCESS As Integer = 4
    Friend Const TREE_NOACCESS_D As Integer = 5
    Friend Const TREE_REGULAR As Integer = 6
    Friend Const TREE_REGULAR_D As Integer = 7
    Friend Const TREE_SELECTED As Integer = 8
    Friend Const TREE_SELECTED_D As Integer = 9
    Friend Const TREE_EXPAND As Integer = 10
    Friend Const TREE_EXPAND_D As Integer = 11
    Friend Const TREE_COLLAPSE As Integer = 12
    Friend Const TREE_COLLAPSE_D As Integer = 13
    Friend Const TREE_MACRONODE As Integer = 14

    ''' <summary>
    ''' GetUserSecurity requests CHGDIS0 and CHGDIS1 and stores their joined result under CHGDIS.
    ''' The other four names serve both as request names and as keys in _SecuritySettings.
    ''' </summary>
    Friend Const CHGDIS0 As String = "CHGDIS0"
    Friend Const CHGDIS1 As String = "CHGDIS1"
    Friend Const CHGDIS As String = "CHGDIS"
    Friend Const EMPMASK As String = "EMPMASK"
    Friend Const GUIEMPID As String = "GUIEMPID"
    Friend Const GETEMX As String = "GETEMX"
    Friend Const PP0002KC As String = "PP0002KC"

    ''' <summary>
    ''' Set by the callback handlers below and polled by the wait loops in main.
    ''' </summary>
    Private _SettingsReceived As Boolean
    Private _ReadyToShowForm As Boolean
    Private _MasterfilesReceived As Boolean
    Private _SendReadyReceived As Boolean
    Private _InfoReturned As Boolean

    ''' <summary>
    ''' Assigned at the start of main, before any form is shown.
    ''' </summary>
    Public Fixed_Column_Color As Color
    Public Editable_Column_Color_Odd As Color
    Public Editable_Column_Color_Even As Color

    Friend _TELTANORStartup As New TELTANORNetBase.TELTANORStartup
    Friend _mainForm As New frmMain
    Friend _TaskInformation As ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo
    Friend _MySocketProxy As TELTANORNetBase.TELTANORSocketProxy
    Friend _SecuritySettings As New Dictionary(Of String, String)
    Friend _ProgramSettings() As TELTANORNetBase.QSSXDSProxy.SettingsEntryNET
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below bind to them. main registers each object
    ''' with TELTANORGlobal before communications start.
    ''' </summary>
    Friend WithEvents _SCB As New MySocketCallBack
    Friend WithEvents _XDSCB As New MyXDSCallBack
    Friend WithEvents _STCB As New MyServerTimerCallBack
    Friend WithEvents _SSCB As New MyServerStatusCallBack

    'This event handles exceptions on the application thread
    Private Sub TELTANORUnhandledExceptionHandler(ByVal sender As Object, ByVal e As System.UnhandledExceptionEventArgs)
        ' The empty Catch swallows any failure inside the handler, so reporting an exception can
        ' never raise a second one.
        Try
            ' If ExceptionObject is not an Exception, this cast throws and the outer Catch ends
            ' the handler silently.
            Dim ex As Exception = CType(e.ExceptionObject, Exception)
            Dim strEx As String = TELTANORExceptionManager.GetExceptionDetail(ex)

            Dim msg As String = "An exception has occurred in the program. " & vbCrLf
            msg += vbCrLf
            msg += "Would you like to let TELTANOR know about this?"
            msg += vbCrLf
            msg += vbCrLf

            'this will be used to pass the problem to TELTANOR

            'also log it locally automatically
            TELTANORExceptionManager.LogException(ex, False)

            ' The exception has already been logged at this point, so it is recorded even when the
            ' user answers No to every prompt.
            Dim res As MsgBoxResult = MsgBox(msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Critical)
            If res = MsgBoxResult.Yes Then
                TELTANORExceptionManager.EmailException(ex)
                Dim res2 As MsgBoxResult = MsgBox("Would you like to see the exception information?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo)
                If res2 = MsgBoxResult.Yes Then
                    MsgBox("Exception Information:" & vbCrLf & vbCrLf & strEx & vbCrLf, MsgBoxStyle.Information)
                End If
            End If

            ' Asked whatever the earlier answers were. End stops the process at once, without
            ' closing forms.
            Dim res3 As MsgBoxResult = MsgBox("Would you like to close the program? (Recommended)", MsgBoxStyle.Information Or MsgBoxStyle.YesNo)

            If res3 = MsgBoxResult.Yes Then
                'close the app
                End
            End If
        Catch exc As Exception
        End Try
    End Sub

    'this handles exceptions on another thread
    Private Sub TELTANORThreadExceptionHandler(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        Try
            ' ThreadExceptionEventArgs already carries an Exception, so no cast is needed here,
            ' unlike the domain-wide handler.
            Dim ex As Exception = e.Exception
            Dim strEx As String = TELTANORExceptionManager.GetExceptionDetail(ex)

            Dim msg As String = "An exception has occurred in the program. " & vbCrLf
            msg += vbCrLf
            msg += "Would you like to let TELTANOR know about this?"
            msg += vbCrLf
            msg += vbCrLf

            'this will be used to pass the problem to TELTANOR

            'also log it locally automatically
            TELTANORExceptionManager.LogException(ex, False)

            Dim res As MsgBoxResult = MsgBox(msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Critical)
            If res = MsgBoxResult.Yes Then
                TELTANORExceptionManager.EmailException(ex)
                Dim res2 As MsgBoxResult = MsgBox("Would you like to see the exception information?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo)
                If res2 = MsgBoxResult.Yes Then
                    MsgBox("Exception Information:" & vbCrLf & vbCrLf & strEx & vbCrLf, MsgBoxStyle.Information)
                End If
            End If

            Dim res3 As MsgBoxResult = MsgBox("Would you like to close the program? (Recommended)", MsgBoxStyle.Information Or MsgBoxStyle.YesNo)

            If res3 = MsgBoxResult.Yes Then
                'close the app
                End
            End If
        Catch exc As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread.
    ''' </summary>
    <STAThread()>
    Public Sub main(ByVal cmdArgs() As String)
        'set up the handlers that intercept unhandled exceptions
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf TELTANORExceptionManager.TELTANORUnhandledApplicationExceptionHandler
        ' These handlers come from TELTANORExceptionManager, not the two private handlers in this
        ' module.
        AddHandler Application.ThreadException, AddressOf TELTANORExceptionManager.TELTANORThreadExceptionHandler
        Fixed_Column_Color = Color.Gainsboro
        Editable_Column_Color_Odd = SystemColors.Info
        Editable_Column_Color_Even = SystemColors.Window


        ' The arguments are joined with spaces and parsed again as one string. If parsing fails,
        ' the dictionary is left as it was.
        If cmdArgs.Length > 0 Then

            If TELTANORCommandLineParser.ParseCmdLineString(Join(cmdArgs, " ")) Then
                ' Replaces the dictionary object rather than adding to it.
                TELTANORGlobal.CmdLineDictionary = TELTANORCommandLineParser.GetCmdLineKeyPairs()
            End If
        Else
            ' Without arguments, PORT and SID come from string resources. Dictionary.Add throws if
            ' either key is already present.
            TELTANORGlobal.CmdLineDictionary.Add("PORT", TELTANORGlobal.GetTELTANORStringRes("PORT"))
            TELTANORGlobal.CmdLineDictionary.Add("SID", TELTANORGlobal.GetTELTANORStringRes("SID"))
        End If

        'Added constant startup information - should be read from command line for stand alone apps
        TELTANORClass.RegisterMainForm(_mainForm)
        ' Registration happens before startup so the callbacks exist before any communication
        ' event can fire.
        TELTANORGlobal.RegisterTerminator(_mainForm)
        TELTANORGlobal.RegisterSocketCallBack(_SCB)
        TELTANORGlobal.RegisterXDSCallBack(_XDSCB)
        TELTANORGlobal.RegisterServerTimerCallBack(_STCB)
        TELTANORGlobal.RegisterClientServerStatusCallBack(_SSCB)

        TELTANORGlobal.ApplicationFriendlyName = "AP Batch Maintenance"

        'Setup to Skip XDC Try, System Tray for XDS, Turn on XDS
        TELTANORStartup.TELTANORStartUp(False, 9)
        TELTANORStartup.SetupQCC()
        ' The status line is added only when a form is already open.
        If Application.OpenForms.Count > 0 Then TELTANORGlobal.AddStatus(1, "Setup communication to TELTANORControlCenter")

        ' These three values identify the task to SetupComms and are also copied onto the socket
        ' proxy.
        With _TaskInformation
            .Task_App = "GLD"
            .Task_Module = "AP"
            .Task_Task = "GENERAL"
        End With

        _TELTANORStartup.SetupComms(_TaskInformation, "QFINANCE", "APBATCH")
        ' ClientSocket is read only after SetupComms has run.
        _MySocketProxy = TELTANORStartup.ClientSocket
        _MySocketProxy.TaskInfo = _TaskInformation

        'Request Settings
        Application.DoEvents()
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Requesting settings to XDS..", 81, True)
        TELTANORStartup.GetSettings(TELTANORClass.UserName, "GLD", "AP", "GENERAL")
        Application.DoEvents()
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Waiting for settings..", 84, True)
        ' DoEvents lets _XDSCB_DoneGettingSettings run and set the flag. There is no timeout, so
        ' the loop spins until that event arrives.
        While Not _SettingsReceived
            Application.DoEvents()
        End While

        Application.DoEvents()
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Received Settings..", 87, True)

        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Requesting UserSec from XDS..", 90, True)
        ' GetUserSecurity must run first because it fills _SecuritySettings. The three requests
        ' after it use the same 1, 70 arguments.
        GetUserSecurity()
        _UsersecBCUPDT.LoadUserSec(TELTANORClass.ProcessRequestForUSERSEC("BCUPDT", 1, 70))
        _UsersecAPDCTL.LoadUserSec(TELTANORClass.ProcessRequestForUSERSEC("APDCTL", 1, 70))
        strTask = TELTANORClass.ProcessRequestForUSERSEC("TASK", 1, 70)
        Application.DoEvents()
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Received User Security. Setting up main form..", 93, True)
        Application.DoEvents()
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Requesting Mastefiles from XDS..", 96, True)
        ' Completion is signalled by the DoneGettingMF event, which releases the loop below.
        LoadMasterFiles()

        Application.DoEvents()
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Waiting for Masterfiles..", 97, True)
        ' Only _XDSCB_DoneGettingMF sets this flag, whether or not it stored the file.
        While Not _MasterfilesReceived
            Application.DoEvents()
        End While
        SetupImageLists()
        ' Blocks until _mainForm closes.
        Application.Run(_mainForm)
    End Sub
    Friend Sub ShowAbout()
        GlobalDialogs.TELTANORAbout.LaunchAbout()
    End Sub
    Friend Sub GetUserSecurity()

        Dim strTemp As String = Nothing

        strTemp = TELTANORClass.ProcessRequestForUSERSEC(CHGDIS0, 1, 70)
        ' PadRight(50) followed by Mid(…, 1, 50) always yields exactly 50 characters: short
        ' results are padded with spaces and long ones are cut. The two halves therefore make 100
        ' characters.
        Dim sbCHGDIS As New StringBuilder(Mid(strTemp.PadRight(50), 1, 50))
        strTemp = TELTANORClass.ProcessRequestForUSERSEC(CHGDIS1, 1, 70)
        sbCHGDIS = sbCHGDIS.Append(Mid(strTemp.PadRight(50), 1, 50))
        ' The StringBuilder index is zero-based, so UserDiNo must be between 0 and 99 or this
        ' throws. For example, UserDiNo = 3 sets the fourth character to Y.
        sbCHGDIS(TELTANORClass.UserDiNo) = "Y"c

        strTemp = TELTANORClass.ProcessRequestForUSERSEC(EMPMASK, 1, 70)
        ' These four results are stored exactly as returned, with no padding or truncation.
        Dim sbEMPMASK As New StringBuilder(strTemp)
        strTemp = TELTANORClass.ProcessRequestForUSERSEC(GUIEMPID, 1, 70)
        Dim sbGUIEMPID As New StringBuilder(strTemp)

        strTemp = TELTANORClass.ProcessRequestForUSERSEC(GETEMX, 1, 70)
        Dim sbGETEMX As New StringBuilder(strTemp)

        strTemp = TELTANORClass.ProcessRequestForUSERSEC(PP0002KC, 1, 70)
        Dim sbPP0002KC As New StringBuilder(strTemp)


        ' Dictionary.Add throws on a duplicate key, and _SecuritySettings is never cleared, so
        ' this method can run only once per process.
        With _SecuritySettings
            .Add(CHGDIS, sbCHGDIS.ToString)
            .Add(EMPMASK, sbEMPMASK.ToString)
            .Add(GUIEMPID, sbGUIEMPID.ToString)
            .Add(GETEMX, sbGETEMX.ToString)
            .Add(PP0002KC, sbPP0002KC.ToString)
        End With

    End Sub

    ''' <summary>
    ''' Splits every string in A into L-character pieces and returns all pieces in one flat array,
    ''' in order. For example, A = {"ABCDEFG", "XY"} with L = 3 gives "ABC", "DEF", "G", "XY". An
    ''' empty string yields no pieces, and if no piece is produced at all, B stays Nothing. L must
    ''' be positive.
    ''' </summary>
    Friend Function SplitRecords(ByVal A() As String, ByVal L As Integer) As String()
        Dim i As Integer
        Dim ii As Integer
        Dim iii As Integer
        Dim B() As String = Nothing

        For i = 0 To UBound(A)                               ' Loop by the original record
            iii = 1                                        ' Start with the first character
            ' The piece count is rounded up, so a length of 10 with L = 4 gives 3 pieces and the
            ' last one holds the remaining 2 characters.
            For j As Integer = 0 To CInt(Math.Ceiling(A(i).Length / L)) - 1 ' Loop for the number of sub-lengths in the original record
                ' ii is not reset per record, so pieces from later records continue after earlier
                ' ones.
                ii = ii + 1                                ' Counter for sub-records
                ' The array grows by one element per piece, and ReDim Preserve keeps the earlier
                ' pieces.
                ReDim Preserve B(ii - 1)                   ' Resize the sub-record array
                B(ii - 1) = Mid(A(i), iii, L)              ' Assign the sub-record to the return array
                iii = iii + L                               ' Each time we assign a sub-record we move 'L' places in the original
            Next                                            ' Loop for the next sub-length
        Next                                                ' Next original record
        Return B
    End Function
    Private Sub SetupImageLists()

    End Sub
    Private Sub LoadMasterFiles()
        ' Queues the DISTRICT file, then sends every queued request. The answer comes back through
        ' DoneGettingMF.
        QSSXDSProxy.AddMF("GLDSYS.DISTRICT", " ")
        QSSXDSProxy.GetRequestedMF()
    End Sub

    Private Function GetArrayOfQPColumnDictionaryKeys(ByVal pDicString As String) As String()
        'Entry1|Entry2 or entry1 or empty string
        If pDicString Is Nothing Then Return Nothing
        ' A string without "|" gives a one-element array.
        Return Split(pDicString, "|")
    End Function

    Private Sub _XDSCB_DoneGettingMF(ByVal sender As Object) Handles _XDSCB.DoneGettingMF
        Dim DD As New Dictionary(Of String, Object)
        Try
            DD.Clear()
            ' The selection filters the YrNo field by the user's year, and the two display entries
            ' use the No field.
            DD.Add("SetSelectionNet01", QSSXDSProxy.SetSelection("YrNo", TELTANORClass.UserYear, 1, 2, "00", True))
            DD.Add("ListFieldsNET", QSSXDSProxy.SetListDisplay("No", 1, 0, "-", "00", "Name"))
            DD.Add("TagFieldsNET", QSSXDSProxy.SetListDisplay("No", 1, 0, "", "00", ""))

            ' The name "DISTRICT1" given here must match the key under which the file is stored on
            ' the next line.
            QSSXDSProxy.SetupMF("GLDSYS.DISTRICT", "DISTRICT1", DD)
            ' Converts the received rows into DISTRICT objects, using the server's data type, and
            ' stores them for lookup under "DISTRICT1".
            QSSXDSProxy.AddToMasterFileDictionary("DISTRICT1", QSSXDSProxy.ReturnMFAsObjectDictionary(DD, New TELTANORSystem.Databases.GLDSYS.DISTRICT(Nothing), _MySocketProxy.ServerDataType))
            ' On success the flag is set only after the file is stored.
            _MasterfilesReceived = True
            Application.DoEvents()
            TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Done getting Masterfiles. Launching application..", 99, True)

        Catch ex As Exception
            ' Releases the wait in main, which would otherwise spin for good.
            _MasterfilesReceived = True
        End Try

    End Sub

    Private Sub _XDSCB_DoneGettingSettings(ByVal sender As Object, ByVal settingsEntry() As TELTANORNetBase.QSSXDSProxy.SettingsEntryNET) Handles _XDSCB.DoneGettingSettings
        ' The settings are stored before the flag is set, so main sees them as soon as its wait
        ' loop ends.
        _ProgramSettings = settingsEntry
        _SettingsReceived = True
        Application.DoEvents()
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Done getting settings. Launching application..", 85, True)

    End Sub

    ''' <summary>
    ''' Socket commands arrive here and are not acted on.
    ''' </summary>
    Private Sub _SCB_NotifyProcessCommand(ByVal sender As Object, _
                                         ByRef MH As TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, _
                                         ByVal strInfo As String, _
                                         ByVal ServerReqStatus As TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus) _
                                       Handles _SCB.NotifyProcessCommand
    End Sub

    ''' <summary>
    ''' The request-status event is received but does nothing.
    ''' </summary>
    Private Sub _XDSCB_RequestSettingsStatus(ByVal sender As Object) Handles _XDSCB.RequestSettingsStatus

    End Sub

End Module
