' Turns the IXDSCallBack interface into ordinary .NET events. Each XDS_CB_ method re-raises its
' matching event with the same sender and arguments. A caller can therefore hand one instance to
' code that expects the callback interface and handle the results with AddHandler or WithEvents.
' Handlers run synchronously on whichever thread invokes the callback method, and a callback with
' no handler attached does nothing.
Imports TELTANORSystem.TELTANORNetBase

Public Class MyXDSCallBack
    Implements TELTANORSystem.TELTANORNetBase.IXDSCallBack

    Event BadSessionID(ByVal sender As Object)
    Event DoneGettingMF(ByVal sender As Object)
    Event DoneGettingSettings(ByVal sender As Object, ByVal settingsEntry() As TELTANORSystem.TELTANORNetBase.QSSXDSProxy.SettingsEntryNET)
    Event DoneUpdatingSettings(ByVal sender As Object)
    Event MFStatus(ByVal sender As Object, ByVal currFileName As String)
    Event RequestSettingsStatus(ByVal sender As Object)

    Sub XDS_CB_BadSessionID(ByVal sender As Object) Implements TELTANORSystem.TELTANORNetBase.IXDSCallBack.XDS_CB_BadSessionID
        RaiseEvent BadSessionID(sender)
    End Sub
    Sub XDS_CB_DoneGettingMF(ByVal sender As Object) Implements TELTANORSystem.TELTANORNetBase.IXDSCallBack.XDS_CB_DoneGettingMF
        RaiseEvent DoneGettingMF(sender)
    End Sub
    Sub XDS_CB_DoneGettingSettings(ByVal sender As Object, ByVal settingsEntry() As TELTANORSystem.TELTANORNetBase.QSSXDSProxy.SettingsEntryNET) Implements TELTANORSystem.TELTANORNetBase.IXDSCallBack.XDS_CB_DoneGettingSettings
        ' The settings array is passed on as the same reference, so every handler sees the
        ' caller's array and any change one handler makes to its elements.
        RaiseEvent DoneGettingSettings(sender, settingsEntry)
    End Sub
    Sub XDS_CB_DoneUpdatingSettings(ByVal sender As Object) Implements TELTANORSystem.TELTANORNetBase.IXDSCallBack.XDS_CB_DoneUpdatingSettings
        RaiseEvent DoneUpdatingSettings(sender)
    End Sub
    Sub XDS_CB_MFStatus(ByVal sender As Object, ByVal currFileName As String) Implements TELTANORSystem.TELTANORNetBase.IXDSCallBack.XDS_CB_MFStatus
        RaiseEvent MFStatus(sender, currFileName)
    End Sub
    Sub XDS_CB_RequestSettingsStatus(ByVal sender As Object) Implements TELTANORSystem.TELTANORNetBase.IXDSCallBack.XDS_CB_RequestSettingsStatus
        RaiseEvent RequestSettingsStatus(sender)
    End Sub

End Class
