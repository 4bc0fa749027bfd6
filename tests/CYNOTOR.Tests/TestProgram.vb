Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program once, as a user does (main with PORT and SID, the first seeded session,
''' QDBI), on a thread of its own that then runs the main window; tests run their code on that
''' thread through Ui. The stand-in's data changes in memory for the whole run, so each test uses
''' batches no other test changes.
''' </summary>
Friend Module TestProgram
  Private _uiThread As Thread
  Private ReadOnly _shown As New ManualResetEvent(False)
  ''' <summary>The search panel's district when the main window first showed (later tests change it).</summary>
  Friend ShownDistrict As String

  Friend Sub Start()
    SyncLock _shown
      If _uiThread Is Nothing Then
        _uiThread = New Thread(Sub()
                                 AddHandler EntryPoint._mainForm.Shown, Sub()
                                                                           ShownDistrict = EntryPoint._mainForm.cboDistricts.Text
                                                                           _shown.Set()
                                                                         End Sub
                                 EntryPoint.main(New String() {"PORT=7001", "SID=1001"})
                               End Sub)
        _uiThread.SetApartmentState(ApartmentState.STA)
        _uiThread.IsBackground = True
        _uiThread.Start()
      End If
    End SyncLock
    If Not _shown.WaitOne(60000) Then Throw New TimeoutException("The main window did not open.")
  End Sub

  Friend Sub Ui(ByVal action As Action)
    Start()
    EntryPoint._mainForm.Invoke(action)
  End Sub

  Friend Function Ui(Of T)(ByVal func As Func(Of T)) As T
    Start()
    Return CType(EntryPoint._mainForm.Invoke(func), T)
  End Function

  ''' <summary>Runs action on a server of the given data type ("QDBI" or another), then puts the program's own back.</summary>
  Friend Sub OnServer(ByVal serverDataType As String, ByVal action As Action)
    Ui(Sub()
         Dim own As TELTANORSocketProxy = EntryPoint._MySocketProxy
         EntryPoint._MySocketProxy = New TELTANORSocketProxy(serverDataType)
         EntryPoint._MySocketProxy.TaskInfo = own.TaskInfo
         Try
           action()
         Finally
           EntryPoint._MySocketProxy = own
         End Try
       End Sub)
  End Sub

  ''' <summary>
  ''' Starts action on the program's thread and answers the message box it shows by clicking the
  ''' button with the given text; returns the box's text.
  ''' </summary>
  Friend Function AnswerMessageBox(ByVal action As Action, ByVal buttonText As String) As String
    Start()
    Dim done As IAsyncResult = EntryPoint._mainForm.BeginInvoke(action)
    For i As Integer = 1 To 200
      Dim text As String = Ui(Function()
                                For Each frm As Form In Application.OpenForms
                                  If frm.GetType.Name = "MessageBoxForm" Then
                                    Dim msg As String = frm.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm)
                                    For Each ctl As Control In frm.Controls
                                      If TypeOf ctl Is Button AndAlso ctl.Text.Replace("&", "") = buttonText Then CType(ctl, Button).PerformClick()
                                    Next
                                    Return msg
                                  End If
                                Next
                                Return Nothing
                              End Function)
      If text IsNot Nothing Then
        EntryPoint._mainForm.EndInvoke(done)
        Return text
      End If
      Thread.Sleep(50)
    Next
    Throw New TimeoutException("No message box was shown.")
  End Function

  ''' <summary>Calls a form's private method, e.g. a dialog's cmdCentral with a button name.</summary>
  Friend Sub CallPrivate(ByVal target As Object, ByVal methodName As String, ParamArray args() As Object)
    target.GetType.GetMethod(methodName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, args)
  End Sub
End Module
