' Decodes a fixed-width user-security record into batch permission settings. The record holds
' single-character flags and two four-character batch-number bounds. LoadUserSec reads each field
' by its position and keeps the raw record for ToString; apart from the property setters, it is
' the only code that writes the fields. All backing fields are Shared, so loading through any
' instance changes what every instance reports. Before any load, the fields hold the defaults
' declared at the end, which set most flags to "Y".
Imports TELTANORSystem.TELTANORNetBase

Public Class BCUPDT
    Public Property access_flag() As String
        Get
            Return _access_flag
        End Get
        Set(ByVal Value As String)
            _access_flag = Value
        End Set
    End Property
    Public Property super_user() As String
        Get
            Return _super_user
        End Get
        Set(ByVal Value As String)
            _super_user = Value
        End Set
    End Property
    Public Property dist_flag() As String
        Get
            Return _dist_flag
        End Get
        Set(ByVal Value As String)
            _dist_flag = Value
        End Set
    End Property
    Public Property odometer_flag() As String
        Get
            Return _odometer_flag
        End Get
        Set(ByVal Value As String)
            _odometer_flag = Value
        End Set
    End Property
    Public Property restrict_odometer_flag() As String
        Get
            Return _restrict_odometer_flag
        End Get
        Set(ByVal Value As String)
            _restrict_odometer_flag = Value
        End Set
    End Property
    Public Property batch_start_range() As String
        Get
            Return _batch_start_range
        End Get
        Set(ByVal Value As String)
            _batch_start_range = Value
        End Set
    End Property
    Public Property batch_end_range() As String
        Get
            Return _batch_end_range
        End Get
        Set(ByVal Value As String)
            _batch_end_range = Value
        End Set
    End Property
    Public Property add_batch_0000to8999() As String
        Get
            Return _add_batch_0000to8999
        End Get
        Set(ByVal Value As String)
            _add_batch_0000to8999 = Value
        End Set
    End Property
    Public Property add_batch_9000to9999() As String
        Get
            Return _add_batch_9000to9999
        End Get
        Set(ByVal Value As String)
            _add_batch_9000to9999 = Value
        End Set
    End Property
    Public Property close_batch() As String
        Get
            Return _close_batch
        End Get
        Set(ByVal Value As String)
            _close_batch = Value
        End Set
    End Property
    Public Property audit_batch() As String
        Get
            Return _audit_batch
        End Get
        Set(ByVal Value As String)
            _audit_batch = Value
        End Set
    End Property
    Public Property inspect_batch() As String
        Get
            Return _inspect_batch
        End Get
        Set(ByVal Value As String)
            _inspect_batch = Value
        End Set
    End Property
    Public Property release_batch() As String
        Get
            Return _release_batch
        End Get
        Set(ByVal Value As String)
            _release_batch = Value
        End Set
    End Property
    Public Property request_batch() As String
        Get
            Return _request_batch
        End Get
        Set(ByVal Value As String)
            _request_batch = Value
        End Set
    End Property
    Public Property setup_batch() As String
        Get
            Return _setup_batch
        End Get
        Set(ByVal Value As String)
            _setup_batch = Value
        End Set
    End Property
    Public Property reopen_batch() As String
        Get
            Return _reopen_batch
        End Get
        Set(ByVal Value As String)
            _reopen_batch = Value
        End Set
    End Property
    Public Property rehold_batch() As String
        Get
            Return _rehold_batch
        End Get
        Set(ByVal Value As String)
            _rehold_batch = Value
        End Set
    End Property
    Public Property void_batch() As String
        Get
            Return _void_batch
        End Get
        Set(ByVal Value As String)
            _void_batch = Value
        End Set
    End Property
    Public Property unvoid_batch() As String
        Get
            Return _unvoid_batch
        End Get
        Set(ByVal Value As String)
            _unvoid_batch = Value
        End Set
    End Property
    Public Property void_all_batches() As String
        Get
            Return _void_all_batches
        End Get
        Set(ByVal Value As String)
            _void_all_batches = Value
        End Set
    End Property
    Public Property reopen_closed_batch() As String
        Get
            Return _reopen_closed_batch
        End Get
        Set(ByVal Value As String)
            _reopen_closed_batch = Value
        End Set
    End Property
    Public Property modify_batch_desc() As String
        Get
            Return _modify_batch_desc
        End Get
        Set(ByVal Value As String)
            _modify_batch_desc = Value
        End Set
    End Property
    Public Property Allow_Add_Non_Zero_Revolving_Batch() As String
        Get
            Return _Allow_Add_Non_Zero_Revolving_Batch
        End Get
        Set(ByVal Value As String)
            _Allow_Add_Non_Zero_Revolving_Batch = Value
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
    ''' The record is 29 characters long. Position 1 is access_flag and 2 is super_user, 3 to 5 are
    ''' the distribution and odometer flags, 6 to 9 and 10 to 13 are the batch start and end ranges,
    ''' 14 to 28 are one flag each in the order of the properties above, and 29 is the
    ''' revolving-batch flag.
    ''' </summary>
    Protected Friend Sub LoadUserSec(ByVal strValues As String)
        ' Holds the 1-based position of the field about to be read, which is one more than its
        ' Substring start index, so at any point it names the field where a short record stopped
        ' the parse.
        Dim intFieldPosition As Integer
        Try
            ' A blank record changes no field, and the Finally below also skips storing it, so the
            ' previous record stays in all_data.
            If Not CoreRoutines.BlankStringValue(strValues) Then

                intFieldPosition = 1
                _access_flag = strValues.Substring(0, 1)

                intFieldPosition = 2
                _super_user = strValues.Substring(1, 1)
                ' Only an exact "N" in position 2 forces these seven flags to "N" without reading
                ' positions 15, 19 and 21 to 25; any other character takes them from the record.
                ' For example, "YN" followed by all "Y"s leaves release_batch "N" even though
                ' position 19 is "Y".
                If _super_user = "N" Then
                    _add_batch_9000to9999 = "N"
                    _release_batch = "N"
                    _setup_batch = "N"
                    _reopen_batch = "N"
                    _rehold_batch = "N"
                    _void_batch = "N"
                    _unvoid_batch = "N"
                Else
                    ' For a super user these reads come before positions 3 to 14, so a record
                    ' shorter than 25 characters throws here and leaves dist_flag onward at their
                    ' earlier values. A 13-character record with "Y" in position 2 updates only
                    ' positions 1 and 2, while the same length with "N" updates positions 1 to 13
                    ' and then fails at 14.
                    intFieldPosition = 15
                    _add_batch_9000to9999 = strValues.Substring(14, 1)

                    intFieldPosition = 19
                    _release_batch = strValues.Substring(18, 1)

                    intFieldPosition = 21
                    _setup_batch = strValues.Substring(20, 1)

                    intFieldPosition = 22
                    _reopen_batch = strValues.Substring(21, 1)

                    intFieldPosition = 23
                    _rehold_batch = strValues.Substring(22, 1)

                    intFieldPosition = 24
                    _void_batch = strValues.Substring(23, 1)

                    intFieldPosition = 25
                    _unvoid_batch = strValues.Substring(24, 1)
                End If

                intFieldPosition = 3
                _dist_flag = strValues.Substring(2, 1)

                intFieldPosition = 4
                _odometer_flag = strValues.Substring(3, 1)

                intFieldPosition = 5
                _restrict_odometer_flag = strValues.Substring(4, 1)

                intFieldPosition = 6
                ' The range bounds are kept as four-character text rather than numbers, so a value
                ' such as "0001" keeps its leading zeros.
                _batch_start_range = strValues.Substring(5, 4)

                intFieldPosition = 10
                _batch_end_range = strValues.Substring(9, 4)

                intFieldPosition = 14
                _add_batch_0000to8999 = strValues.Substring(13, 1)

                intFieldPosition = 16
                _close_batch = strValues.Substring(15, 1)

                intFieldPosition = 17
                _audit_batch = strValues.Substring(16, 1)

                intFieldPosition = 18
                _inspect_batch = strValues.Substring(17, 1)

                intFieldPosition = 20
                _request_batch = strValues.Substring(19, 1)

                intFieldPosition = 26
                _void_all_batches = strValues.Substring(25, 1)

                intFieldPosition = 27
                ' Both branches store the character at position 27, so the field ends up equal to
                ' it either way.
                If strValues.Substring(26, 1) = "Y" Then
                    _reopen_closed_batch = "Y"
                Else
                    _reopen_closed_batch = strValues.Substring(26, 1)
                End If

                intFieldPosition = 28
                _modify_batch_desc = strValues.Substring(27, 1)

                intFieldPosition = 29
                ' This is the last field read, so a 28-character record throws here after every
                ' other field has been updated and leaves only this flag at its earlier value.
                _Allow_Add_Non_Zero_Revolving_Batch = strValues.Substring(28, 1)
            End If
        Catch ex As Exception
        Finally
            ' This runs even when a Substring threw, so all_data and ToString hold the whole
            ' record as given, even where some fields were never read from it.
            If Not CoreRoutines.BlankStringValue(strValues) Then
               _all_data = strValues
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Because this is Shadows, it is reached only through a BCUPDT-typed reference inside the
    ''' assembly; through an Object reference, such as in string formatting, the inherited ToString
    ''' runs instead.
    ''' </summary>
    Protected Friend Shadows Function ToString() As String
        Return _all_data
    End Function
    ''' <summary>
    ''' These Shared defaults apply until LoadUserSec or a setter replaces them, and they belong to
    ''' the application domain rather than to any one instance.
    ''' </summary>
    Private Shared _access_flag As String = "Y"
    Private Shared _super_user As String = "N"
    Private Shared _dist_flag As String = "N"
    Private Shared _odometer_flag As String = "N"
    Private Shared _restrict_odometer_flag As String = "N"
    Private Shared _batch_start_range As String = "0001"
    Private Shared _batch_end_range As String = "8999"
    Private Shared _add_batch_0000to8999 As String = "Y"
    Private Shared _add_batch_9000to9999 As String = "Y"
    Private Shared _close_batch As String = "Y"
    Private Shared _audit_batch As String = "Y"
    Private Shared _inspect_batch As String = "Y"
    Private Shared _release_batch As String = "Y"
    Private Shared _request_batch As String = "Y"
    Private Shared _setup_batch As String = "Y"
    Private Shared _reopen_batch As String = "Y"
    Private Shared _rehold_batch As String = "Y"
    Private Shared _void_batch As String = "Y"
    Private Shared _unvoid_batch As String = "Y"
    Private Shared _void_all_batches As String = "Y"
    Private Shared _reopen_closed_batch As String = "Y"
    Private Shared _modify_batch_desc As String = "Y"
    Private Shared _Allow_Add_Non_Zero_Revolving_Batch As String = "N"
    ''' <summary>
    ''' Default record whose first 13 characters read Y, N, N, N, N, 0001, 8999 in the layout that
    ''' LoadUserSec parses.
    ''' </summary>
    Private Shared _all_data As String = "YNNNN00018999YYYYYYYYYYYYYYYN"

End Class
