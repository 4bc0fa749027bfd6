''' <summary>
''' Stores employee colors in the shared modGlobal._HatchColors array, so every instance sees the
''' same colors, and reports a fixed employee limit.
''' </summary>
Friend NotInheritable Class EmployeeSettingsManager
    Friend Shared Sub ShowEmployeeSettingsForm()
    End Sub

    Friend Property EmployeeColors As Drawing.Color()
        Set(value As Drawing.Color())
            modGlobal._HatchColors = value
        End Set
        Get
            Return modGlobal._HatchColors
        End Get
    End Property

    Friend Property MaximumEmployeesAllowed As Integer
        Get
            ' Returns 5 no matter what value was assigned.
            Return 5
        End Get
        Set(value As Integer)
        End Set
    End Property
End Class
