' Caches a 72-character security reply for each attachment type string, fetched with
' ProcessRequestForUSERSEC("ATTCH" plus the type). It answers whether attachments are enabled or
' view-only from the reply's first character. Setup finds or fetches the entry and leaves its
' index in _CurrentIDIdx, so every reader calls Setup first and then uses that index. Each type is
' fetched once and later reads reuse the cached reply.
Imports TELTANORSystem.TELTANORNetBase

Friend Structure USERSEC_ATTACH
    Private _Type() As String
    Private _TypeBuffer() As String
    Private _CurrentIDIdx As Integer
    Private Sub Setup(ByVal thetype As String)
        Dim curid As String
        Dim idx As Integer

        ' -1 means "not found" for the search below; it is replaced only once an entry is matched
        ' or stored.
        _CurrentIDIdx = -1
        If _Type Is Nothing Then
            ReDim _Type(0)
            ReDim _TypeBuffer(0)
            ' Padding to 72 characters makes sure the readers' Substring(0, 1) finds a character
            ' even when the reply is short.
            curid = TELTANORClass.ProcessRequestForUSERSEC("ATTCH" & thetype, _
                                                        1, _
                                                        70).PadRight(72, " "c)

            _Type(_Type.GetUpperBound(0)) = thetype
            _TypeBuffer(_Type.GetUpperBound(0)) = curid
            _CurrentIDIdx = _Type.GetUpperBound(0)

        Else

            For idx = 0 To _Type.GetUpperBound(0)
                If _Type(idx) = thetype Then
                    _CurrentIDIdx = idx
                    Exit For
                End If
            Next

            If _CurrentIDIdx = -1 Then
                curid = TELTANORClass.ProcessRequestForUSERSEC("ATTCH" & thetype, _
                                                            1, _
                                                            70).PadRight(72, " "c)
                ReDim Preserve _Type(_Type.GetUpperBound(0) + 1)
                ReDim Preserve _TypeBuffer(_Type.GetUpperBound(0) + 1)
                _Type(_Type.GetUpperBound(0)) = thetype
                _TypeBuffer(_Type.GetUpperBound(0)) = curid
                _CurrentIDIdx = _Type.GetUpperBound(0)
            End If


        End If

    End Sub

    ''' <summary>
    ''' Returns the whole padded reply for the type; if Setup throws, it returns the initial value
    ''' instead.
    ''' </summary>
    Friend Function GetUsersec(ByVal thetype As String) As String
        Dim returnValue As String = ""
        Try
            Call Setup(thetype)
            If _CurrentIDIdx > -1 Then
                returnValue = _TypeBuffer(_CurrentIDIdx)
            End If
        Catch ex As Exception

        End Try
        Return returnValue
    End Function

    Default Friend ReadOnly Property AttachmentsEnabled(ByVal thetype As String) As Boolean
        Get
            Dim retvalue As Boolean = False
            Try
                ' Only a server data type of "QDBI" can enable attachments. Any other type returns
                ' False before Setup runs, so no request is sent.
                If _MySocketProxy.ServerDataType <> "QDBI" Then
                    retvalue = False
                    Exit Try
                End If
                Call Setup(thetype)
                If _CurrentIDIdx > -1 Then
                    ' A reply starting with "1" or "2" gives True; any other first character, or
                    ' an exception, gives False.
                    retvalue = (_TypeBuffer(_CurrentIDIdx).Substring(0, 1) = "1") Or (_TypeBuffer(_CurrentIDIdx).Substring(0, 1) = "2")
                Else
                    retvalue = False
                End If
            Catch ex As Exception
                retvalue = False
            End Try
            Return retvalue
        End Get
    End Property

    Friend ReadOnly Property ViewOnly(ByVal thetype As String) As Boolean
        Get
            Dim retvalue As Boolean = False
            Try
                Call Setup(thetype)
                If _CurrentIDIdx > -1 Then
                    ' Only a reply starting with "2" gives False; "1" or any other first character
                    ' gives True, and so does a failed lookup through the Catch below.
                    retvalue = _TypeBuffer(_CurrentIDIdx).Substring(0, 1) <> "2"
                Else
                    retvalue = False
                End If


            Catch ex As Exception
                retvalue = True
            End Try
            Return retvalue
        End Get
    End Property
End Structure
