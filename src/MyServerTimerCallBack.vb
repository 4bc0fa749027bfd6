' Turns each server timer Tick call into a ServerTimerTick event for subscribers.
Imports TELTANORSystem.TELTANORNetBase
Public Class MyServerTimerCallBack
    Implements IServerTimerCallBack


    Public Event ServerTimerTick()

    Public Sub Tick() Implements IServerTimerCallBack.Tick
        RaiseEvent ServerTimerTick()
    End Sub
End Class
