' Stand-in for the vendor framework TELTANORSystem (not the vendor's code): the GLDSYS records that
' AP Batch Maintenance reads, written from its callers and the record layouts in the README.
Imports System.Globalization
Imports TELTANORSystem.GUI.Controls

Namespace Databases.GLDSYS

    ''' <summary>
    ''' An accounts-payable batch: DiNo 1-2, YrNo 3-4, No 5-8, Kind 9, Status 10, Desc 11-40, the
    ''' opened, closed, held, released and paid dates 41-80 (CCYYMMDD), AuditId 81-84, AuditTime
    ''' 85-90 (HHMMSS), OverrideDd 91; then, not on QDBI servers, XDateCtl 92 and the due-date lock
    ''' and last dates 93-108. A blank date is DBNull (the X due dates: ZERO_DATE).
    ''' </summary>
    Public Class BATCH
        Public DiNo As String = ""
        Public YrNo As String = ""
        Public No As String = ""
        Public Kind As String = ""
        Public Status As String = ""
        Public Desc As String = ""
        Public DateOpen As Object = DBNull.Value
        Public DateClosed As Object = DBNull.Value
        Public DateHeld As Object = DBNull.Value
        Public DateReleased As Object = DBNull.Value
        Public DatePaid As Object = DBNull.Value
        Public AuditId As String = ""
        Public AuditTime As Integer
        Public OverrideDd As String = ""
        Public XDateCtl As String = ""
        Public XDueDateClosed As Date = TELTANORDateTimePicker.ZERO_DATE
        Public XDueDateLast As Date = TELTANORDateTimePicker.ZERO_DATE

        Public Sub New(ByVal name As String)
        End Sub

        ''' <summary>A new BATCH read from a record of either length (91 on QDBI, 114 otherwise).</summary>
        Public Function FromString(ByVal record As String, ByVal serverDataType As String) As BATCH
            Dim b As New BATCH("new")
            b.DiNo = Mid(record, 1, 2).Trim
            b.YrNo = Mid(record, 3, 2).Trim
            b.No = Mid(record, 5, 4).Trim
            b.Kind = Mid(record, 9, 1).Trim
            b.Status = Mid(record, 10, 1).Trim
            b.Desc = Mid(record, 11, 30).Trim
            b.DateOpen = ToDate(Mid(record, 41, 8))
            b.DateClosed = ToDate(Mid(record, 49, 8))
            b.DateHeld = ToDate(Mid(record, 57, 8))
            b.DateReleased = ToDate(Mid(record, 65, 8))
            b.DatePaid = ToDate(Mid(record, 73, 8))
            b.AuditId = Mid(record, 81, 4).Trim
            b.AuditTime = CInt(Val(Mid(record, 85, 6)))
            b.OverrideDd = Mid(record, 91, 1).Trim
            If serverDataType <> "QDBI" Then
                b.XDateCtl = Mid(record, 92, 1).Trim
                If ToDate(Mid(record, 93, 8)) IsNot DBNull.Value Then b.XDueDateClosed = ToDate(Mid(record, 93, 8))
                If ToDate(Mid(record, 101, 8)) IsNot DBNull.Value Then b.XDueDateLast = ToDate(Mid(record, 101, 8))
            End If
            Return b
        End Function

        Private Shared Function ToDate(ByVal ccyymmdd As String) As Object
            Dim d As Date
            If Date.TryParseExact(ccyymmdd, "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
            Return DBNull.Value
        End Function
    End Class

    ''' <summary>A district of a fiscal year.</summary>
    Public Class DISTRICT
        Public Property YrNo As String
        Public Property No As String
        Public Property Name As String

        Public Sub New(ByVal record As Object)
        End Sub
    End Class

End Namespace
