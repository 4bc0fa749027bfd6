' Holds one user-security flag and the record it came from. Both live in Shared fields, so every
' instance sees the same values. LoadUserSec stores the record's first character as the
' revolving-batch flag and keeps the whole record as all_data, which ToString returns. Until a
' record is loaded, both read "N".
Imports TELTANORSystem.TELTANORNetBase

Public Class APDCTL
    Public Property Allow_Create_Non_Zero_Revolving_Batch() As String
        Get
            Return _Allow_Create_Non_Zero_Revolving_Batch
        End Get
        Set(ByVal Value As String)
            _Allow_Create_Non_Zero_Revolving_Batch = Value
        End Set
    End Property
    Public Property all_data() As String
        Get
            Return _all_data
        End Get
        Set(ByVal Value As String)
            _all_data = Value
        End Set
    End Property
    ''' <summary>
    ''' A blank record leaves both fields unchanged. The Finally stores the record even when reading
    ''' its first character throws.
    ''' </summary>
    Protected Friend Sub LoadUserSec(ByVal strValues As String)
        Try
            If Not CoreRoutines.BlankStringValue(strValues) Then

                _Allow_Create_Non_Zero_Revolving_Batch = strValues.Substring(0, 1)

            End If
        Catch ex As Exception
        Finally
            If Not CoreRoutines.BlankStringValue(strValues) Then
                _all_data = strValues
            End If
        End Try
    End Sub
    ''' <summary>
    ''' This is Shadows rather than Overrides, so through an Object-typed reference the inherited
    ''' ToString runs instead of returning the record.
    ''' </summary>
    Protected Friend Shadows Function ToString() As String
        Return _all_data
    End Function
    Private Shared _Allow_Create_Non_Zero_Revolving_Batch As String = "N"
    Private Shared _all_data As String = "N"

End Class
