' Stand-in for the services behind the vendor framework TELTANORSystem (not the vendor's code): the
' control center's sessions, the settings/master-file service and the application server, in
' process, on the data of standin-data.txt (read once; changes live in memory for the run).
Imports System.IO
Imports System.Text
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.Databases.GLDSYS

Namespace TELTANORNetBase

    Friend NotInheritable Class StandInData

        Friend Class SessionInfo
            Public UserName As String
            Public District As String
            Public Year As String
            Public ServerDataType As String
        End Class

        Friend Class Environment
            Public Flag As String
            Public Text As String
            Public UpdateDate As String = ""
            Public UserId As String = ""
        End Class

        Friend Shared Resources As Dictionary(Of String, String)
        Friend Shared Sessions As Dictionary(Of String, SessionInfo)
        Friend Shared UserSecurity As Dictionary(Of String, String)
        Friend Shared Settings As Dictionary(Of String, List(Of QSSXDSProxy.SettingsEntryNET))
        Friend Shared Districts As List(Of DISTRICT)
        ''' <summary>By district and year.</summary>
        Friend Shared Environments As Dictionary(Of String, Environment)
        ''' <summary>Next number by district, year and BD or BS.</summary>
        Friend Shared Odometers As Dictionary(Of String, Integer)
        ''' <summary>114-character BATCH records (the non-QDBI layout).</summary>
        Friend Shared Batches As List(Of String)

        Friend Shared ReadOnly Property DataFile() As String
            Get
                Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "standin-data.txt")
            End Get
        End Property

        Friend Shared Sub Load()
            If Resources IsNot Nothing Then Return
            Resources = New Dictionary(Of String, String)
            Sessions = New Dictionary(Of String, SessionInfo)
            UserSecurity = New Dictionary(Of String, String)
            Settings = New Dictionary(Of String, List(Of QSSXDSProxy.SettingsEntryNET))
            Districts = New List(Of DISTRICT)
            Environments = New Dictionary(Of String, Environment)
            Odometers = New Dictionary(Of String, Integer)
            Batches = New List(Of String)
            For Each line As String In File.ReadAllLines(DataFile)
                If line.Trim = "" OrElse line.StartsWith("#") Then Continue For
                Dim f As String() = line.Split("|"c)
                Select Case f(0)
                    Case "RES"
                        Resources(f(1)) = f(2)
                    Case "SESSION"
                        Sessions(f(1)) = New SessionInfo With {.UserName = f(2), .District = f(3), .Year = f(4), .ServerDataType = f(5)}
                    Case "USERSEC"
                        UserSecurity(f(1) & "|" & f(2)) = f(3)
                    Case "SETTING"
                        If Not Settings.ContainsKey(f(1)) Then Settings(f(1)) = New List(Of QSSXDSProxy.SettingsEntryNET)
                        Settings(f(1)).Add(New QSSXDSProxy.SettingsEntryNET With {.Name = f(2), .Value = f(3)})
                    Case "DISTRICT"
                        Districts.Add(New DISTRICT(Nothing) With {.YrNo = f(1), .No = f(2), .Name = f(3)})
                    Case "ENVIRON"
                        Environments(f(1) & f(2)) = New Environment With {.Flag = f(3), .Text = f(4)}
                    Case "ODOMETER"
                        Odometers(f(1)) = CInt(f(2))
                    Case "BATCH"
                        Dim sb As New StringBuilder
                        Dim widths As Integer() = {2, 2, 4, 1, 1, 30, 8, 8, 8, 8, 8, 4, 6, 1, 1, 8, 8}
                        For i As Integer = 0 To widths.Length - 1
                            sb.Append(Fixed(f(i + 1), widths(i)))
                        Next
                        Batches.Add(Fixed(sb.ToString, 114))
                    Case "ATTACHDIR"
                        WCFServices.Wrappers.ServiceWrapper.AttachmentsFolder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, f(1))
                End Select
            Next
        End Sub

        Friend Shared Function MasterFileRecords(ByVal template As Object) As IEnumerable(Of Object)
            If TypeOf template Is DISTRICT Then Return Districts
            Return New List(Of Object)
        End Function

        Friend Shared Function Fixed(ByVal value As String, ByVal width As Integer) As String
            Return Left(value & Space(width), width)
        End Function
    End Class

    ''' <summary>
    ''' The application server (command "02"). Replies: "01", one "02" a record, then "03" (done) or
    ''' "04" (no records or refused) with a message. A three-part command (sub-codes 01, 02 with the
    ''' data, 03) is answered after its 03.
    ''' </summary>
    Friend NotInheritable Class StandInServer
        Private Shared _Parts As New StringBuilder
        Private Shared _PartsRecSize As Integer

        Private Class Answer
            Public Records As New List(Of String)
            Public RecSize As Integer
            Public Refused As Boolean
            Public Message As String = ""
        End Class

        Friend Shared Sub Receive(ByVal socket As TELTANORSocketProxy, ByVal cmd As ServerCommandInfo)
            Dim data As String = cmd.Data
            Dim recSize As Integer = cmd.RecSize
            Select Case cmd.SubCode
                Case "01"
                    _Parts.Clear()
                    Return
                Case "02"
                    _Parts.Append(cmd.Data)
                    _PartsRecSize = cmd.RecSize
                    Return
                Case "03"
                    data = _Parts.ToString
                    recSize = _PartsRecSize
            End Select
            Dim qdbi As Boolean = socket.IsQDBI
            Dim a As Answer
            Select Case cmd.OptionCode
                Case "04" : a = Odometer(data)
                Case "05" : a = Search(data, qdbi)
                Case "06" : a = Update(data, recSize, qdbi)
                Case "07" : a = Add(data, qdbi)
                Case "08" : a = Environments(data)
                Case "09" : a = UpdateEnvironments(data)
                Case Else : a = New Answer With {.Refused = True, .Message = "Unknown option " & cmd.OptionCode}
            End Select
            socket.Reply("01", a.RecSize, "")
            For Each record As String In a.Records
                socket.Reply("02", a.RecSize, record)
            Next
            socket.Reply(If(a.Refused, "04", "03"), a.RecSize, a.Message)
        End Sub

        Private Shared Function Today() As String
            Return Now.ToString("yyyyMMdd")
        End Function

        Private Shared Function UserId() As String
            Return StandInData.Fixed(TELTANORClass.UserName, 4)
        End Function

        Private Shared Function FindBatch(ByVal diYrNo As String) As Integer
            Return StandInData.Batches.FindIndex(Function(b) b.StartsWith(diYrNo))
        End Function

        Private Shared Function SetField(ByVal record As String, ByVal start As Integer, ByVal width As Integer, ByVal value As String) As String
            Return Left(record, start - 1) & StandInData.Fixed(value, width) & Mid(record, start + width)
        End Function

        ''' <summary>A date field as stored: blank for none ("00000000" or spaces).</summary>
        Private Shared Function DateField(ByVal ccyymmdd As String) As String
            If Val(ccyymmdd) = 0 Then Return Space(8)
            Return ccyymmdd
        End Function

        Private Shared Function BatchRecord(ByVal record As String, ByVal qdbi As Boolean) As String
            Return If(qdbi, Left(record, 91), record)
        End Function

        ''' <summary>Option 05: the 268-character search record; district, year and batch range, blanks match all.</summary>
        Private Shared Function Search(ByVal parms As String, ByVal qdbi As Boolean) As Answer
            Dim a As New Answer With {.RecSize = If(qdbi, 91, 114)}
            Dim di As String = Mid(parms, 1, 2), yr As String = Mid(parms, 3, 2)
            Dim first As Integer = CInt(Val(Mid(parms, 5, 4))), last As Integer = CInt(Val(Mid(parms, 9, 4)))
            If Mid(parms, 9, 4).Trim = "" Then last = 9999
            Dim found As New List(Of String)
            For Each b As String In StandInData.Batches
                Dim no As Integer = CInt(Val(Mid(b, 5, 4)))
                If (di.Trim = "" OrElse Mid(b, 1, 2) = di) AndAlso (yr.Trim = "" OrElse Mid(b, 3, 2) = yr) AndAlso no >= first AndAlso no <= last Then found.Add(b)
            Next
            found.Sort(StringComparer.Ordinal)
            For Each b As String In found
                a.Records.Add(BatchRecord(b, qdbi))
            Next
            a.Refused = found.Count = 0
            a.Message = If(a.Refused, "No records found", found.Count & " batches found")
            Return a
        End Function

        ''' <summary>
        ''' Option 06: records of action, space, district, year, batch; M adds kind, status, DD flag and
        ''' description, Q those and the due flag, lock and last dates. One result a record.
        ''' </summary>
        Private Shared Function Update(ByVal data As String, ByVal recSize As Integer, ByVal qdbi As Boolean) As Answer
            Dim a As New Answer With {.RecSize = If(qdbi, 178, 195), .Message = "Update complete"}
            If recSize < 10 Then recSize = 10
            For i As Integer = 0 To CInt(Math.Ceiling(data.Length / recSize)) - 1
                Dim r As String = StandInData.Fixed(Mid(data, i * recSize + 1, recSize), recSize)
                a.Records.Add(UpdateOne(r, qdbi))
            Next
            Return a
        End Function

        Private Shared Function UpdateOne(ByVal r As String, ByVal qdbi As Boolean) As String
            Dim action As String = Mid(r, 1, 1)
            Dim idx As Integer = FindBatch(Mid(r, 3, 8))
            Dim orig As String = If(idx >= 0, StandInData.Batches(idx), StandInData.Fixed(Mid(r, 3, 8), 114))
            Dim code As String = "0", msg As String = "Update successfully completed", newDate As String = Space(8)
            Dim b As String = orig
            Dim status As String = Mid(orig, 10, 1)
            If Mid(r, 2, 1) <> " " OrElse InStr("COHRVMQ", action) = 0 OrElse action = "" Then
                code = "1" : msg = "Malformed record or unknown action"
            ElseIf idx < 0 Then
                code = "U" : msg = "Batch " & Mid(r, 7, 4) & " not found"
            ElseIf status = "P" Then
                code = "P" : msg = "Batch " & Mid(r, 7, 4) & " is paid"
            ElseIf action = "M" Then
                b = SetField(SetField(b, 91, 1, Mid(r, 13, 1)), 11, 30, Mid(r, 14, 30))
            ElseIf action = "Q" Then
                If Mid(orig, 9, 1) <> "X" Then
                    code = "W" : msg = "Batch " & Mid(r, 7, 4) & " is not date controlled"
                Else
                    b = SetField(b, 92, 1, Mid(r, 44, 1))
                    b = SetField(b, 93, 8, DateField(Mid(r, 45, 8)))
                    b = SetField(b, 101, 8, DateField(Mid(r, 53, 8)))
                End If
            Else
                Dim allowedFrom As String = New Dictionary(Of String, String) From {{"C", "O"}, {"O", "CH"}, {"H", "CORV"}, {"R", "H"}, {"V", "OCHR"}}(action)
                If InStr(allowedFrom, status) = 0 Then
                    code = "W" : msg = "Status " & status & " of batch " & Mid(r, 7, 4) & " does not allow action " & action
                Else
                    newDate = Today()
                    b = SetField(b, 10, 1, action)
                    Dim dateField As Integer = InStr("OCHR", action)
                    If dateField > 0 Then b = SetField(b, 41 + (dateField - 1) * 8, 8, newDate)
                End If
            End If
            Dim time As String = Now.ToString("HHmmss")
            If code = "0" Then
                b = SetField(SetField(b, 81, 4, UserId()), 85, 6, time)
                StandInData.Batches(idx) = b
            End If
            Dim sb As New StringBuilder
            sb.Append(action & code & Mid(r, 3, 8))
            sb.Append(Mid(b, 9, 2) & StandInData.Fixed(Mid(b, 91, 1), 1) & Mid(b, 11, 30))
            If Not qdbi Then sb.Append(StandInData.Fixed(Mid(b, 92, 17), 17))
            sb.Append(newDate & UserId() & StandInData.Fixed(time, 8))
            sb.Append(Mid(orig, 9, 2) & StandInData.Fixed(Mid(orig, 91, 1), 1) & Mid(orig, 11, 30) & Mid(orig, 81, 4))
            sb.Append(Space(18) & StandInData.Fixed(msg, 60))
            Return sb.ToString
        End Function

        ''' <summary>
        ''' Option 07: A (user range) or B (9000 range), kind, district, year, batch (blank: the
        ''' odometer's next number), description, DD flag; not on QDBI also due flag, lock and last date.
        ''' </summary>
        Private Shared Function Add(ByVal r As String, ByVal qdbi As Boolean) As Answer
            Dim a As New Answer With {.RecSize = If(qdbi, 91, 114), .Refused = True}
            Dim di As String = Mid(r, 3, 2), yr As String = Mid(r, 5, 2), no As String = Mid(r, 7, 4)
            Dim env As StandInData.Environment = Nothing
            If Not StandInData.Environments.TryGetValue(di & yr, env) OrElse InStr("SR", env.Flag) = 0 Then
                a.Message = "No batch environment set for district " & di
                Return a
            End If
            If no.Trim = "" Then
                Dim key As String = di & yr & If(Mid(r, 1, 1) = "A", "BD", "BS")
                If Not StandInData.Odometers.ContainsKey(key) Then
                    a.Message = "No batch number and no odometer " & key
                    Return a
                End If
                Do
                    no = Format(StandInData.Odometers(key), "0000")
                    StandInData.Odometers(key) += 1
                Loop While FindBatch(di & yr & no) >= 0
            ElseIf FindBatch(di & yr & no) >= 0 Then
                a.Message = "Batch " & no & " already exists"
                Return a
            End If
            Dim b As String = di & yr & no & Mid(r, 2, 1) & "O" & StandInData.Fixed(Mid(r, 11, 30), 30) & Today() & Space(32) &
                              UserId() & Now.ToString("HHmmss") & StandInData.Fixed(Mid(r, 41, 1), 1)
            If Not qdbi Then b &= StandInData.Fixed(Mid(r, 42, 1), 1) & DateField(Mid(r, 43, 8)) & DateField(Mid(r, 51, 8))
            b = StandInData.Fixed(b, 114)
            StandInData.Batches.Add(b)
            a.Records.Add(BatchRecord(b, qdbi))
            a.Refused = False
            a.Message = "Batch " & no & " added"
            Return a
        End Function

        Private Shared Function EnvironmentRecord(ByVal di As String, ByVal yr As String) As String
            Dim env As StandInData.Environment = Nothing
            If Not StandInData.Environments.TryGetValue(di & yr, env) Then env = New StandInData.Environment With {.Flag = "N", .Text = "Batching not set up"}
            Return di & yr & env.Flag & StandInData.Fixed(env.Text, 30) & StandInData.Fixed(env.UpdateDate, 8) & StandInData.Fixed(env.UserId, 4)
        End Function

        ''' <summary>Option 08: the 47-character environment record; district "  " with flag "Y" is every district of the year.</summary>
        Private Shared Function Environments(ByVal parms As String) As Answer
            Dim a As New Answer With {.RecSize = 47, .Message = "Batch environment found"}
            Dim di As String = Mid(parms, 1, 2), yr As String = Mid(parms, 3, 2)
            If di = "  " AndAlso Mid(parms, 5, 1) = "Y" Then
                For Each d As DISTRICT In StandInData.Districts
                    If d.YrNo = yr Then a.Records.Add(EnvironmentRecord(d.No, yr))
                Next
            Else
                a.Records.Add(EnvironmentRecord(di, yr))
            End If
            Return a
        End Function

        ''' <summary>Option 09: 6-character records, flag S or R, space, district, year; a 51-character result each.</summary>
        Private Shared Function UpdateEnvironments(ByVal data As String) As Answer
            Dim a As New Answer With {.RecSize = 51, .Message = "Batch environment updated"}
            For i As Integer = 0 To CInt(Math.Ceiling(data.Length / 6)) - 1
                Dim r As String = StandInData.Fixed(Mid(data, i * 6 + 1, 6), 6)
                Dim flag As String = Mid(r, 1, 1), di As String = Mid(r, 3, 2), yr As String = Mid(r, 5, 2)
                Dim result As String = "1"
                If InStr("SR", flag) > 0 AndAlso flag <> "" AndAlso Mid(r, 2, 1) = " " Then
                    StandInData.Environments(di & yr) = New StandInData.Environment With {
                        .Flag = flag, .Text = If(flag = "R", "Batching on, revolving numbers", "Batching on, standard numbers"),
                        .UpdateDate = Today(), .UserId = UserId()}
                    result = "0"
                End If
                a.Records.Add(flag & result & di & yr & " " & Mid(EnvironmentRecord(di, yr), 6, 30) & Today() & Now.ToString("HHmmss"))
            Next
            Return a
        End Function

        ''' <summary>Option 04: the odometer of district, year and BD or BS: key and next number.</summary>
        Private Shared Function Odometer(ByVal key As String) As Answer
            Dim a As New Answer With {.RecSize = 10}
            If StandInData.Odometers.ContainsKey(key) Then
                a.Records.Add(key & Format(StandInData.Odometers(key), "0000"))
                a.Message = "Odometer found"
            Else
                a.Refused = True
                a.Message = "No odometer " & key
            End If
            Return a
        End Function
    End Class

End Namespace
