' Adapts the IServerStatus callbacks into .NET events: each interface method raises the matching
' event with its arguments unchanged, so a form can subscribe with Handles or AddHandler instead
' of implementing the interface.
Imports TELTANORSystem.TELTANORNetBase
Public Class MyServerStatusCallBack
    Implements IServerStatus


    Public Event StartProgress(ByVal sender As Object)
    Public Event Progress(ByVal sender As Object, ByVal percentage As Integer, ByVal msg As String)
    Public Event CloseProgress(ByVal sender As Object)
    Public Event Notify(ByVal sender As Object, ByVal msg As String)

    Public Sub NotifyClient(ByVal sender As Object, ByVal Msg As String) Implements IServerStatus.NotifyClient
        RaiseEvent Notify(sender, Msg)
    End Sub

    Public Sub NotifyCloseProgress(ByVal sender As Object) Implements IServerStatus.NotifyCloseProgress
        RaiseEvent CloseProgress(sender)
    End Sub

    Public Sub NotifyStartProgress(ByVal sender As Object) Implements IServerStatus.NotifyStartProgress
        RaiseEvent StartProgress(sender)
    End Sub

    ''' <summary>
    ''' Percentage and message pass through unchecked, so any range rule belongs to the caller and
    ''' the handler.
    ''' </summary>
    Public Sub NotifyProgress(ByVal sender As Object, ByVal percentage As Integer, ByVal Msg As String) Implements IServerStatus.NotifyProgress
        RaiseEvent Progress(sender, percentage, Msg)
    End Sub
End Class
