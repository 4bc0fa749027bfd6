' Sends batch search, batch update, batch add and batch environment requests over a socket proxy,
' packs request parameters into fixed-width strings, and turns the fixed-width records the server
' returns into DataSets for the grids. Each request method attaches one completion handler to
' EntryPoint._SCB's NotifyReceiveComplete event and HandleTimeout to its timeout event, sends its
' commands, then spins on Application.DoEvents until the flags it set are cleared. Every
' completion handler sets _IsProcessing before it clears _IsSearching or _IsUpdating, so the
' caller's second wait loop holds it until parsing and grid building finish. Search replies flow
' through ProcessBatchSearch into _SearchData and then AddDataToDataSet. Update replies accumulate
' in _UpdateResults across chunks and are merged into the existing search table by UpdateGrid,
' while environment data takes the parallel path through ProcessBatchEnvironment,
' AddBatchEnvironmentToGrid and UpdateBatchEnvironmentGrid.
Imports System.Text
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Databases
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures

''' <summary>
''' Holds the last search parameters, results and busy flags for each instance, except
''' _UpdateResults, which is Shared, so every instance reads and writes the same update-result
''' array.
''' </summary>
Public Class InfoBatches

#Region "Constructor"

  Public Sub New()
    MyBase.New()
  End Sub

#End Region 'Constructor

#Region "Structures to hold messages to/from GLDSRV"

  ''' <summary>
  ''' Parameters for the batch environment request that Search sends when the option is "08";
  ''' ToString packs them into one fixed-width record.
  ''' </summary>
  Public Structure BatchEnvironmentData
    Public District As String
    Public Year As String
    Public Flag As String
    Public Description As String
    Public AuditDate As String
    Public UserId As String

    ''' <summary>
    ''' Each field is padded with spaces and then cut to its width, giving a fixed 47-character
    ''' layout: district 2, year 2, flag 1, description 30, audit date 8, user id 4. A field left as
    ''' Nothing concatenates as empty and so comes out as all spaces.
    ''' </summary>
    Public Overrides Function ToString() As String
      Dim sb As New StringBuilder
      sb.Append(Microsoft.VisualBasic.Left(Me.District & Space(2), 2))
      sb.Append(Microsoft.VisualBasic.Left(Me.Year & Space(2), 2))
      sb.Append(Microsoft.VisualBasic.Left(Me.Flag & Space(1), 1))
      sb.Append(Microsoft.VisualBasic.Left(Me.Description & Space(30), 30))
      sb.Append(Microsoft.VisualBasic.Left(Me.AuditDate & Space(8), 8))
      sb.Append(Microsoft.VisualBasic.Left(Me.UserId & Space(4), 4))
      Return sb.ToString
    End Function

  End Structure 'BatchEnvironmentData

  ''' <summary>
  ''' Wraps one parsed batch record from a search reply; ProcessBatchSearch fills an array of these
  ''' and AddDataToDataSet reads their APBatch fields.
  ''' </summary>
  Public Structure BatchSearchData
    Public APBatch As GLDSYS.BATCH

    Public Sub New(ByVal dummy As String)
      'this constructor is provided so that apBatch items could avoid trigger errors in code
      APBatch = New GLDSYS.BATCH("New")
    End Sub

  End Structure 'BatchSearchData

  ''' <summary>
  ''' Criteria for a batch search; ToString produces the fixed-width parameter string that Search
  ''' sends, and CompareTo orders parameter sets.
  ''' </summary>
  Public Structure BatchSearchParms
    Implements IComparable(Of BatchSearchParms)

    Public District As String
    Public Year As String
    Public BatchBegin As String
    Public BatchEnd As String
    Public Description As String
    Public Type As String
    Public Status As String
    Public DateOpenedBegin As String
    Public DateOpenedEnd As String
    Public DateClosedBegin As String
    Public DateClosedEnd As String
    Public DateHeldBegin As String
    Public DateHeldEnd As String
    Public DateReleasedBegin As String
    Public DateReleasedEnd As String
    Public DatePaidBegin As String
    Public DatePaidEnd As String
    Public AuditId As String
    Public Reserved As String
    Public OverrideDD As String
    Public MiscFlags As String
    Public Reserved2 As String
    Public DiArray As String

    ''' <summary>
    ''' Builds a 268-character record by padding or truncating each field to its width, in
    ''' declaration order, with the same Left-of-padded-value pattern used by the other structures.
    ''' </summary>
    Public Overrides Function ToString() As String
      Dim sb As New StringBuilder
      sb.Append(Microsoft.VisualBasic.Left(District & Space(2), 2))
      sb.Append(Microsoft.VisualBasic.Left(Year & Space(2), 2))
      sb.Append(Microsoft.VisualBasic.Left(BatchBegin & Space(4), 4))
      ' A blank end batch repeats the begin batch, which turns the range into a single batch:
      ' begin "0012" with no end is sent as "00120012".
      If CoreRoutines.BlankStringValue(BatchEnd) Then
        sb.Append(Microsoft.VisualBasic.Left(BatchBegin & Space(4), 4))
      Else
        sb.Append(Microsoft.VisualBasic.Left(BatchEnd & Space(4), 4))
      End If
      sb.Append(Microsoft.VisualBasic.Left(Description & Space(30), 30))
      sb.Append(Microsoft.VisualBasic.Left(Type & Space(1), 1))
      sb.Append(Microsoft.VisualBasic.Left(Status & Space(1), 1))
      sb.Append(Microsoft.VisualBasic.Left(DateOpenedBegin & Space(8), 8))
      sb.Append(Microsoft.VisualBasic.Left(DateOpenedEnd & Space(8), 8))
      sb.Append(Microsoft.VisualBasic.Left(DateClosedBegin & Space(8), 8))
      sb.Append(Microsoft.VisualBasic.Left(DateClosedEnd & Space(8), 8))
      sb.Append(Microsoft.VisualBasic.Left(DateHeldBegin & Space(8), 8))
      sb.Append(Microsoft.VisualBasic.Left(DateHeldEnd & Space(8), 8))
      sb.Append(Microsoft.VisualBasic.Left(DateReleasedBegin & Space(8), 8))
      sb.Append(Microsoft.VisualBasic.Left(DateReleasedEnd & Space(8), 8))
      sb.Append(Microsoft.VisualBasic.Left(DatePaidBegin & Space(8), 8))
      sb.Append(Microsoft.VisualBasic.Left(DatePaidEnd & Space(8), 8))
      sb.Append(Microsoft.VisualBasic.Left(AuditId & Space(8), 8))
      sb.Append(Microsoft.VisualBasic.Left(Reserved & Space(8), 8))
      sb.Append(Microsoft.VisualBasic.Left(OverrideDD & Space(1), 1))
      sb.Append(Microsoft.VisualBasic.Left(MiscFlags & Space(3), 3))
      sb.Append(Microsoft.VisualBasic.Left(Reserved2 & Space(24), 24))
      sb.Append(Microsoft.VisualBasic.Left(DiArray & Space(100), 100))

      Return sb.ToString
    End Function 'ToString

    ''' <summary>
    ''' Orders by District and, for equal districts, by Year, both with ordinal character-code
    ''' comparison; all other fields are ignored, so two parameter sets that differ only in their
    ''' dates compare as equal.
    ''' </summary>
    Public Function CompareTo(ByVal other As BatchSearchParms) As Integer Implements System.IComparable(Of BatchSearchParms).CompareTo

      Dim returnValue As Integer

      If (Me.District = other.District And Me.Year = other.Year) Then
        returnValue = 0
      ElseIf Me.District = other.District Then
        ' Same district, different year: for example, year "24" against "23" returns a positive
        ' value.
        returnValue = String.CompareOrdinal(Me.Year, other.Year)
      Else
        returnValue = String.CompareOrdinal(Me.District, other.District)
      End If

      Return returnValue
    End Function 'CompareTo
  End Structure 'BatchSearchParms 

  ''' <summary>
  ''' One result record from a batch update reply, filled field by field in BatchUpdateDone;
  ''' ToString writes 170 characters and leaves out the three due-date fields declared last.
  ''' </summary>
  Public Structure BatchUpdateResults
    Public Action As String
    Public ResultCode As String
    Public District As String
    Public FiscalYear As String
    Public BatchNumber As String
    Public NewBatchType As String
    Public NewBatchStatus As String

    Public NewDDFlag As String
    Public NewDescription As String
    Public NewDate As String
    Public AuditID As String
    Public AuditTime As String
    Public OrigBatchType As String
    Public OrigBatchStatus As String
    Public OrigDDFlag As String
    Public OrigDescription As String
    Public OrigAuditId As String
    Public Reserved As String
    Public Message As String

    ''' <summary>
    ''' These are read from the reply only in the non-QDBI layout; for QDBI, BatchUpdateDone sets
    ''' them to spaces.
    ''' </summary>
    Public NewDueDateFlag As String
    Public NewDueDateLock As String
    Public NewDueDateLast As String

    Public Overrides Function ToString() As String
      Dim sb As New StringBuilder
      sb.Append(Microsoft.VisualBasic.Left(Action & Space(1), 1))
      sb.Append(Microsoft.VisualBasic.Left(ResultCode & Space(1), 1))
      sb.Append(Microsoft.VisualBasic.Left(District & Space(2), 2))
      sb.Append(Microsoft.VisualBasic.Left(FiscalYear & Space(2), 2))
      sb.Append(Microsoft.VisualBasic.Left(BatchNumber & Space(4), 4))
      sb.Append(Microsoft.VisualBasic.Left(NewBatchType & Space(1), 1))
      sb.Append(Microsoft.VisualBasic.Left(NewBatchStatus & Space(1), 1))
      sb.Append(Microsoft.VisualBasic.Left(NewDDFlag & Space(1), 1))
      sb.Append(Microsoft.VisualBasic.Left(NewDescription & Space(30), 30))
      sb.Append(Microsoft.VisualBasic.Left(NewDate & Space(8), 8))
      sb.Append(Microsoft.VisualBasic.Left(AuditID & Space(4), 4))
      sb.Append(Microsoft.VisualBasic.Left(AuditTime & Space(8), 8))
      sb.Append(Microsoft.VisualBasic.Left(OrigBatchType & Space(1), 1))
      sb.Append(Microsoft.VisualBasic.Left(OrigBatchStatus & Space(1), 1))
      sb.Append(Microsoft.VisualBasic.Left(OrigDDFlag & Space(1), 1))
      sb.Append(Microsoft.VisualBasic.Left(OrigDescription & Space(30), 30))
      sb.Append(Microsoft.VisualBasic.Left(OrigAuditId & Space(4), 4))
      sb.Append(Microsoft.VisualBasic.Left(Reserved & Space(10), 10))
      sb.Append(Microsoft.VisualBasic.Left(Message & Space(60), 60))
      Return sb.ToString
    End Function 'ToString
  End Structure 'BatchUpdateResults

#End Region ' "Structures to hold messages to/from GLDSRV"

#Region "Properties"

  Public Property SearchParms() As BatchSearchParms
    Get
      Return _SearchParms
    End Get
    Set(ByVal value As BatchSearchParms)
      _SearchParms = value
    End Set
  End Property

  ''' <summary>
  ''' Holds the table built by AddDataToDataSet, or Nothing if building it threw.
  ''' </summary>
  Public Property SearchDataAsDataset() As DataSet
    Get
      Return _SearchData_DataSet
    End Get
    Set(ByVal value As DataSet)
      _SearchData_DataSet = value
    End Set
  End Property

  Public Property BatchEnvironmentParms() As BatchEnvironmentData
    Get
      Return _BatchEnvironmentParms
    End Get
    Set(ByVal value As BatchEnvironmentData)
      _BatchEnvironmentParms = value
    End Set
  End Property

  ''' <summary>
  ''' Holds the table built by AddBatchEnvironmentToGrid, or Nothing if building it threw.
  ''' </summary>
  Public Property BatchEnvironmentAsDataset() As DataSet
    Get
      Return _BatchEnvironment_Dataset
    End Get
    Set(ByVal value As DataSet)
      _BatchEnvironment_Dataset = value
    End Set
  End Property

  ''' <summary>
  ''' True from just before Search sends its command until a completion handler or HandleTimeout
  ''' clears it.
  ''' </summary>
  Protected Friend ReadOnly Property IsSearching() As Boolean
    Get
      Return _IsSearching
    End Get
  End Property

  ''' <summary>
  ''' Number of records in the latest search reply, or the running total across all chunks of the
  ''' latest Update; Clear and the environment handlers reset it to 0.
  ''' </summary>
  Public ReadOnly Property RecordCount() As Integer
    Get
      Return _RecordCount
    End Get
  End Property

  ''' <summary>
  ''' When True, search and environment replies only set booEnvironmentSet and build no grid data.
  ''' </summary>
  Public Property IsSpecificSearch() As Boolean
    Get
      Return _IsSpecificSearch
    End Get
    Set(ByVal value As Boolean)
      _IsSpecificSearch = value
    End Set
  End Property

  ''' <summary>
  ''' Because the backing field is Shared, this property returns the same array from every instance.
  ''' </summary>
  Public Property UpdateResults() As BatchUpdateResults()
    Get
      Return _UpdateResults
    End Get

    Set(ByVal value As BatchUpdateResults())
      _UpdateResults = value
    End Set
  End Property

#End Region ' "Properties"

#Region "Member Variables and Constants"

  'Data variables
  Private _SearchParms As BatchSearchParms
  ''' <summary>
  ''' Replaced with a new DataSet on each AddDataToDataSet call, so a reference taken earlier keeps
  ''' pointing at the old table.
  ''' </summary>
  Private _SearchData_DataSet As New DataSet
  Private _BatchEnvironment_Dataset As New DataSet
  Private Shared _UpdateResults() As BatchUpdateResults
  Private _BatchEnvironmentParms As BatchEnvironmentData

  'Control variables
  Private _IsSpecificSearch As Boolean = False
  Private _IsSearching As Boolean = False
  ''' <summary>
  ''' Set while an update, add or environment update waits for its reply; cleared by the matching
  ''' completion handler or by HandleTimeout.
  ''' </summary>
  Private _IsUpdating As Boolean = False
  ''' <summary>
  ''' Set by a completion handler for as long as it is parsing, so the caller's second wait loop
  ''' does not return before the results are in place.
  ''' </summary>
  Private _IsProcessing As Boolean = False
  Private _RecordCount As Integer = 0
  ''' <summary>
  ''' True while the final chunk of Update is outstanding; BatchUpdateDone uses it to detach itself
  ''' and to rebuild the grid.
  ''' </summary>
  Private _LastBatch As Boolean
  Public _AddBatches As BatchUpdateResults()
  ''' <summary>
  ''' Result of a specific search: whether the district is set up for batches.
  ''' </summary>
  Public booEnvironmentSet As Boolean
  Public _SearchData As BatchSearchData()  'a collection holding all of the batches returned by a search
  ''' <summary>
  ''' When True, an empty search reply leaves the batch grid and toolbar visible.
  ''' </summary>
  Public _NotForGrid As Boolean

#End Region 'Member Variables and Constants

#Region "Public methods"

  ''' <summary>
  ''' Detaches every completion handler that any request method may have attached, so a reply
  ''' arriving after the timeout is not processed; any failure while removing is swallowed by the
  ''' Try blocks.
  ''' </summary>
  Private Sub HandleTimeout(ByVal sender As Object)
    'clean up after a timeout event
    Try
      RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessBatchSearch
      RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf BatchUpdateDone
      RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf BatchAddDone
      RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessBatchEnvironment
      RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf BatchEnvironmentUpdateDone
    Catch ex As Exception
    End Try

    Try
      ' The timeout handler removes itself as well, so the next request attaches a single fresh
      ' copy.
      RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
    Catch ex As Exception
    End Try

    ' Clearing these flags ends the wait loops in Search, Update, Add and UpdateBatchEnvironment.
    _IsSearching = False
    _IsUpdating = False
    _IsProcessing = False
    EntryPoint._mainForm.DisplayStatus("Server timed out")
  End Sub 'HandleTimeout

  ''' <summary>
  ''' Resets only the record count; search data, datasets and update results are left as they are.
  ''' </summary>
  Public Sub Clear()
    _RecordCount = 0
  End Sub 'Clear

#End Region 'Public Methods

#Region "Protected/Friend methods"

  ''' <summary>
  ''' Sends one search command and blocks the caller, while still pumping UI messages, until the
  ''' reply has been parsed, a timeout fires or the application starts shutting down.
  ''' </summary>
  Protected Friend Sub Search(ByRef SearchSocket As TELTANORSocketProxy, ByVal strCommand As String, ByVal strOption As String)
    Dim strSearchParms As String = " "

    'do not execute any transaction in list below if application closes during this transaction
    If __ShuttingDown Then Exit Sub

    ' A search, or the parsing of one, that is already underway blocks a second search, which
    ' would otherwise share the same record cache and flags.
    If (_IsSearching Or _IsProcessing) Then
      EntryPoint._mainForm.DisplayStatus("Prior Batch search is in progress")
      Exit Sub
    ElseIf _IsProcessing Then
      EntryPoint._mainForm.DisplayStatus("Prior Batch search is being processed")
      Exit Sub
    End If

    'add an event handler for batch search
    EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
    ' Caching is switched on and the cache is emptied before sending, so the completion handler
    ' reads only this reply's records from _SCB.Records.
    EntryPoint._SCB.ResetRecords()
    ' Option "08" requests environment data, so the environment parameters are sent and
    ' ProcessBatchEnvironment handles the reply; any other option sends the search parameters to
    ' ProcessBatchSearch. Removing a handler before adding it keeps it from being attached twice,
    ' which would process one reply twice.
    If strOption = "08" Then
      strSearchParms = _BatchEnvironmentParms.ToString
      RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessBatchEnvironment
      AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessBatchEnvironment
    Else
      strSearchParms = _SearchParms.ToString
      RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessBatchSearch
      AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessBatchSearch
    End If
    RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
    AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

    ' Set before sending, so a reply handled at any point after the send finds the flag True and
    ' can clear it to end the wait.
    _IsSearching = True

    ' Cleared so that a reply yielding no records leaves no stale batches behind.
    _SearchData = Nothing 'reset the array

    SearchSocket.SendCommand(New ServerCommandInfo(SearchSocket.TaskInfo, strCommand, strOption, "00", "Y", strSearchParms))

    ' The first loop ends when the handler or HandleTimeout clears _IsSearching; the second then
    ' waits out the handler's parsing and grid building.
    While _IsSearching And Not __ShuttingDown
      System.Windows.Forms.Application.DoEvents()
    End While

    While _IsProcessing And Not __ShuttingDown
      System.Windows.Forms.Application.DoEvents()
    End While

  End Sub 'Search

  ''' <summary>
  ''' Sends a long update command in chunks and waits for each chunk's reply; BatchUpdateDone
  ''' appends each reply to _UpdateResults and, on the last chunk, merges the results into the grid.
  ''' </summary>
  Protected Friend Sub Update(ByRef UpdateSocket As TELTANORSocketProxy, ByVal strAction As String, ByVal strCommand As String)
    Dim intNumRecsInCmd As Integer = 0
    Dim intNumRecs As Integer = 0
    Dim x As Integer = 0
    Dim strPartialUpdateCmd As String = ""
    Dim intMaxCmdSize As Integer
    Dim intMult As Integer
    Dim intRecSize As Integer = 100
    _LastBatch = False
    _RecordCount = 0

    ' The action sets how many 100-character records go in one chunk: "M" gives 43 records (4300
    ' characters), "Q" gives 60 (6000), and any other action gives 10 (1000).
    Select Case strAction
      Case "M"
        intMult = 43
      Case "Q"
        intMult = 60
      Case Else
        intMult = 10
    End Select
    intMaxCmdSize = intMult * intRecSize

    ' Attached once for all chunks; BatchUpdateDone removes it only when _LastBatch is set.
    AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf BatchUpdateDone
    RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
    AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

    ' Nothing tells BatchUpdateDone that the next reply is the first one, so it must allocate the
    ' array rather than extend it.
    _UpdateResults = Nothing 'initalize the array

    With UpdateSocket
      ' CountRecs, given the whole command and the chunk size, sets how many times the loop below
      ' sends.
      intNumRecs = CountRecs(strCommand, intMaxCmdSize)

      'send the command in a series of messages
      For x = 1 To intNumRecs

        ' The status text grows by one dot per chunk; for example, the third chunk shows "Updating
        ' .....".
        EntryPoint._mainForm.DisplayStatus("Updating .." & New String("."c, x))

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        EntryPoint._SCB.ResetRecords()

        ' Set before sending, so the reply to the final chunk sees it and triggers the grid
        ' update.
        If (x = intNumRecs) Then
          _LastBatch = True
        Else
          _LastBatch = False
        End If

        ' Chunk x covers characters (x-1)*size+1 through x*size; with "M", chunk 2 starts at
        ' character 4301. TrimEnd drops trailing padding before the chunk's records are counted.
        strPartialUpdateCmd = Mid(strCommand, (intMaxCmdSize * (x - 1) + 1), intMaxCmdSize).TrimEnd
        intNumRecsInCmd = CountRecs(strPartialUpdateCmd, intMult)

        _IsUpdating = True

        ' Each chunk is sent as a three-command sequence with sub-codes "01", "02" and "03"; only
        ' the middle command carries the chunk data, along with intMult and the chunk's record
        ' count.
        .SendCommand(New ServerCommandInfo(UpdateSocket.TaskInfo, "02", "06", "01", "Y", ""))
        .SendCommand(New ServerCommandInfo(UpdateSocket.TaskInfo, "02", "06", "02", "Y", strPartialUpdateCmd, "", "", intMult, intNumRecsInCmd))
        .SendCommand(New ServerCommandInfo(UpdateSocket.TaskInfo, "02", "06", "03", "Y", ""))

        ' Each chunk waits for its own reply before the next is sent, so replies arrive in chunk
        ' order and are appended to _UpdateResults in that order.
        While _IsUpdating
          System.Windows.Forms.Application.DoEvents()
        End While

        While _IsProcessing
          System.Windows.Forms.Application.DoEvents()
        End While
      Next

    End With

    _LastBatch = True
  End Sub 'Update

  ''' <summary>
  ''' Sends one add command that carries the whole string as a single record, passing its full
  ''' length and a count of 1, then waits as Search does; BatchAddDone reports the new batch number.
  ''' </summary>
  Protected Friend Sub Add(ByRef AddSocket As TELTANORSocketProxy, ByVal strCommand As String)
    EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
    EntryPoint._SCB.ResetRecords()

    'add an event handler for batch add
    AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf BatchAddDone
    RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
    AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

    _IsUpdating = True

    AddSocket.SendCommand(New ServerCommandInfo(AddSocket.TaskInfo, "02", "07", " ", "Y", strCommand, "", "", strCommand.Length, 1))

    While _IsUpdating
      System.Windows.Forms.Application.DoEvents()
    End While

    While _IsProcessing
      System.Windows.Forms.Application.DoEvents()
    End While

  End Sub 'Add

  ''' <summary>
  ''' Sends the environment changes in one pass as the same three-command sequence Update uses,
  ''' passing 6 and intNumRecs where Update passes intMult and its chunk's record count;
  ''' BatchEnvironmentUpdateDone merges the reply into the environment grid.
  ''' </summary>
  Protected Friend Sub UpdateBatchEnvironment(ByRef UpdateSocket As TELTANORSocketProxy, ByVal strCommand As String, ByVal intNumRecs As Integer)
    EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
    EntryPoint._SCB.ResetRecords()

    'add an event handler for batch environment update
    AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf BatchEnvironmentUpdateDone
    RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
    AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

    _IsUpdating = True

    With UpdateSocket
      .SendCommand(New ServerCommandInfo(UpdateSocket.TaskInfo, "02", "09", "01", "Y", ""))
      .SendCommand(New ServerCommandInfo(UpdateSocket.TaskInfo, "02", "09", "02", "Y", strCommand, "", "", 6, intNumRecs))
      .SendCommand(New ServerCommandInfo(UpdateSocket.TaskInfo, "02", "09", "03", "Y", ""))

      While _IsUpdating
        System.Windows.Forms.Application.DoEvents()
      End While

      While _IsProcessing
        System.Windows.Forms.Application.DoEvents()
      End While
    End With

  End Sub 'UpdateBatchEnvironment

  ''' <summary>
  ''' Rebuilds _SearchData_DataSet from _SearchData as a single table of display columns; status and
  ''' type codes become text, and each row starts as "Original" with an empty server message so
  ''' UpdateGrid can record outcomes later.
  ''' </summary>
  Protected Friend Sub AddDataToDataSet()

    'Load the dataset object with the currently searched batch data

    Dim dt As New DataTable
    EntryPoint._mainForm.DisplayStatus("Start add to grid")

    Try
      ' A fresh DataSet lets the unnamed table receive the default name Table1 when it is added,
      ' and UpdateGrid looks the table up by that name.
      _SearchData_DataSet = New DataSet

      Dim dr As DataRow
      Dim dc As New DataColumn

      dc.ColumnName = "colDistrict"
      dc.DataType = System.Type.GetType("System.String")
      dt.Columns.Add(dc)

      dc = New DataColumn
      dc.ColumnName = "colBatch"
      dc.MaxLength = 4
      dc.DataType = System.Type.GetType("System.String")
      dt.Columns.Add(dc)

      dc = New DataColumn
      dc.ColumnName = "colStatus"
      dc.DataType = System.Type.GetType("System.String")
      dt.Columns.Add(dc)

      dc = New DataColumn
      dc.ColumnName = "colType"
      dc.DataType = System.Type.GetType("System.String")
      dt.Columns.Add(dc)

      dc = New DataColumn
      dc.ColumnName = "colDesc"
      dc.DataType = System.Type.GetType("System.String")
      dt.Columns.Add(dc)
      dt.Columns("colDesc").MaxLength = 30

      ' The date columns are typed DateTime, so each value assigned to them below must convert to
      ' a date; otherwise the assignment throws and the catch discards the whole DataSet.
      dc = New DataColumn
      dc.ColumnName = "colOpened"
      dc.DataType = System.Type.GetType("System.DateTime")
      dt.Columns.Add(dc)

      dc = New DataColumn
      dc.ColumnName = "colClosed"
      dc.DataType = System.Type.GetType("System.DateTime")
      dt.Columns.Add(dc)

      dc = New DataColumn
      dc.ColumnName = "colAudit"
      dc.DataType = System.Type.GetType("System.DateTime")
      dt.Columns.Add(dc)

      dc = New DataColumn
      dc.ColumnName = "colPmt"
      dc.DataType = System.Type.GetType("System.DateTime")
      dt.Columns.Add(dc)

      dc = New DataColumn
      dc.ColumnName = "colPaid"
      dc.DataType = System.Type.GetType("System.DateTime")
      dt.Columns.Add(dc)

      dc = New DataColumn
      dc.ColumnName = "colUserId"
      dc.DataType = System.Type.GetType("System.String")
      dt.Columns.Add(dc)

      dc = New DataColumn
      dc.ColumnName = "colOverrideDD"
      dc.DataType = System.Type.GetType("System.String")
      dt.Columns.Add(dc)

      dc = New DataColumn
      dc.ColumnName = "colDateControlled"
      dc.DataType = System.Type.GetType("System.String")
      dt.Columns.Add(dc)

      dc = New DataColumn
      dc.ColumnName = "colCloseDate"
      dc.DataType = System.Type.GetType("System.DateTime")
      dt.Columns.Add(dc)

      dc = New DataColumn
      dc.ColumnName = "colLastDate"
      dc.DataType = System.Type.GetType("System.DateTime")
      dt.Columns.Add(dc)

      dc = New DataColumn
      dc.ColumnName = "colTime"
      dc.DataType = System.Type.GetType("System.String")
      dt.Columns.Add(dc)

      dc = New DataColumn
      dc.ColumnName = "colStateChanged"
      dc.DataType = System.Type.GetType("System.String")
      dt.Columns.Add(dc)

      dc = New DataColumn
      dc.ColumnName = "colServerMsg"
      dc.DataType = System.Type.GetType("System.String")
      dt.Columns.Add(dc)

      ' When _SearchData is Nothing, UBound throws and the catch leaves the DataSet Nothing.
      With _SearchData
        For x As Integer = 0 To UBound(_SearchData)
          dr = dt.NewRow
          dr("colDistrict") = _SearchData(x).APBatch.DiNo
          dr("colBatch") = _SearchData(x).APBatch.No
          ' Status codes map to display text: "R" shows "Rel for Payment", an empty code leaves
          ' the cell null, and an unmapped code such as "Z" shows "Z - unknown".
          Select Case _SearchData(x).APBatch.Status
            Case "O"
              dr("colStatus") = "Open"
            Case "C"
              dr("colStatus") = "Closed"
            Case "H"
              dr("colStatus") = "Rel/Held for Audit"
            Case "R"
              dr("colStatus") = "Rel for Payment"
            Case "P"
              dr("colStatus") = "Paid"
            Case "V"
              dr("colStatus") = "Void"
            Case ""
              dr("colStatus") = DBNull.Value
            Case Else
              dr("colStatus") = _SearchData(x).APBatch.Status & " - unknown"
          End Select
          ' An empty kind is shown as Standard, the same as "S".
          Select Case _SearchData(x).APBatch.Kind
            Case "S"
              dr("colType") = "Standard"
            Case "R"
              dr("colType") = "Revolving"
            Case "X"
              dr("colType") = "Date Controlled"
            Case ""
              dr("colType") = "Standard"
            Case Else
              dr("colType") = _SearchData(x).APBatch.Kind & " - unknown"
          End Select
          dr("colDesc") = _SearchData(x).APBatch.Desc
          dr("colOpened") = _SearchData(x).APBatch.DateOpen
          dr("colClosed") = _SearchData(x).APBatch.DateClosed
          dr("colAudit") = _SearchData(x).APBatch.DateHeld
          dr("colPmt") = _SearchData(x).APBatch.DateReleased
          dr("colPaid") = _SearchData(x).APBatch.DatePaid
          ' Audit ids that sort below a single space leave the user column null.
          If _SearchData(x).APBatch.AuditId < " " Then
            dr("colUserId") = DBNull.Value
          Else
            dr("colUserId") = _SearchData(x).APBatch.AuditId
          End If
          ' A missing override flag shows as "N"; the date-controlled flag two lines below follows
          ' the same rule.
          If _SearchData(x).APBatch.OverrideDd <> "" Then
            dr("colOverrideDD") = _SearchData(x).APBatch.OverrideDd
          Else
            dr("colOverrideDD") = "N"
          End If
          ' A zero audit time leaves colTime null; any other value is formatted by MakeTime.
          If _SearchData(x).APBatch.AuditTime <> 0 Then dr("colTime") = MakeTime(_SearchData(x).APBatch.AuditTime)
          If _SearchData(x).APBatch.XDateCtl <> "" Then dr("colDateControlled") = _SearchData(x).APBatch.XDateCtl Else dr("colDateControlled") = "N"
          dr("colCloseDate") = _SearchData(x).APBatch.XDueDateClosed
          dr("colLastDate") = _SearchData(x).APBatch.XDueDateLast
          ' Every freshly loaded row starts as "Original"; UpdateGrid overwrites this with the
          ' outcome of an update.
          dr("colStateChanged") = "Original"
          dr("colServerMsg") = ""
          dt.Rows.Add(dr)
        Next
        ' Marks the loaded rows as unchanged, making them the baseline for the edits UpdateGrid
        ' makes later.
        dt.AcceptChanges()
        _SearchData_DataSet.Tables.Add(dt)
      End With
      EntryPoint._mainForm.DisplayStatus("Done add to grid")
    Catch ex As Exception
      _SearchData_DataSet = Nothing
    End Try

  End Sub 'AddDataToDataSet

  ''' <summary>
  ''' Writes the accumulated _UpdateResults back into the search table: for each result it finds the
  ''' first row with the same district and batch number, records success or error text, and on
  ''' success copies the new values into the visible columns.
  ''' </summary>
  Protected Friend Sub UpdateGrid()
    Dim dt As DataTable
    ' Relies on the default name Table1 that the unnamed table built by AddDataToDataSet receives.
    dt = _SearchData_DataSet.Tables("Table1")

    If Not dt Is Nothing Then

      Dim dr As DataRow

      Dim i As Integer = 0

      ' Results are applied in array order; a result that matches no row is ignored.
      For i = 0 To UBound(_UpdateResults)

        For Each dr In dt.Rows
          ' Rows are matched on district plus batch number compared as strings, and Exit For stops
          ' at the first match.
          If dr("colDistrict").ToString() = _UpdateResults(i).District.ToString AndAlso dr("colBatch").ToString() = _UpdateResults(i).BatchNumber.ToString Then
            Dim trimmedUpdateResult As String = Trim(_UpdateResults(i).Message)
            ' Adjusts the server's wording in the message before it is shown.
            trimmedUpdateResult = Replace(trimmedUpdateResult, "Update successfully", "Updated successfully")

            ' Result code "0" means success, the listed digits are command errors, the listed
            ' letters are action errors, and anything else is shown as an unknown error.
            Select Case _UpdateResults(i).ResultCode 'github 493
              Case "0" 'update successful
                dr("colStateChanged") = "Success"
                ' Action "M" is a modify: description, override flag, user and time are replaced
                ' from the reply. The override flag shows "Y" only when the server returned
                ' exactly "Y".
                If _UpdateResults(i).Action = "M" Then
                  dr("colServerMsg") = "Modified batch record - " & trimmedUpdateResult
                  dr("colDesc") = _UpdateResults(i).NewDescription
                  dr("colOverrideDD") = IIf(_UpdateResults(i).NewDDFlag = "Y", "Y", "N")
                  dr("colUserId") = _UpdateResults(i).AuditID
                  ' AuditTime is read as HHMMSS, so "123456" becomes "12:34:56".
                  dr("colTime") = Mid(_UpdateResults(i).AuditTime, 1, 2) & ":" & Mid(_UpdateResults(i).AuditTime, 3, 2) & ":" & Mid(_UpdateResults(i).AuditTime, 5, 2)

                ElseIf _UpdateResults(i).Action = "Q" Then 'github 493
                  ' Action "Q" changes the due-date settings; both dates are converted by
                  ' getDateFromCCYYMMDDString before display.
                  dr("colServerMsg") = "Modified batch due - " & trimmedUpdateResult
                  dr("colDateControlled") = _UpdateResults(i).NewDueDateFlag
                  dr("colCloseDate") = getDateFromCCYYMMDDString(_UpdateResults(i).NewDueDateLock) 'convert from CCYYMMDD to MM/DD/YYYY
                  dr("colLastDate") = getDateFromCCYYMMDDString(_UpdateResults(i).NewDueDateLast)  'convert from CCYYMMDD to MM/DD/YYYY
                  dr("colUserId") = _UpdateResults(i).AuditID
                  dr("colTime") = Mid(_UpdateResults(i).AuditTime, 1, 2) & ":" & Mid(_UpdateResults(i).AuditTime, 3, 2) & ":" & Mid(_UpdateResults(i).AuditTime, 5, 2)
                Else
                  ' Any other action is a status change, chosen by the new status. The message
                  ' text depends on the original status, and combinations not listed leave
                  ' colServerMsg as it was.
                  Select Case _UpdateResults(i).NewBatchStatus
                    Case "C" 'closed a batch
                      dr("colStatus") = "Closed"
                      ' NewDate is read as CCYYMMDD and rearranged to MM/DD/CCYY, so "12345678"
                      ' becomes "56/78/1234"; the string is converted to the column's DateTime
                      ' type on assignment.
                      dr("colClosed") = Mid(_UpdateResults(i).NewDate, 5, 2) & "/" & Mid(_UpdateResults(i).NewDate, 7, 2) & "/" & Mid(_UpdateResults(i).NewDate, 1, 4)
                      If _UpdateResults(i).OrigBatchStatus = "O" Then
                        dr("colServerMsg") = "Closed an open batch - " & trimmedUpdateResult
                      End If
                    Case "O" 'opened a batch
                      dr("colStatus") = "Open"
                      If _UpdateResults(i).OrigBatchStatus = "H" Then
                        dr("colServerMsg") = "Re-opened a batch held for audit - " & trimmedUpdateResult
                      ElseIf _UpdateResults(i).OrigBatchStatus = "C" Then
                        dr("colServerMsg") = "Re-opened a closed batch - " & trimmedUpdateResult
                      End If
                      dr("colOpened") = Mid(_UpdateResults(i).NewDate, 5, 2) & "/" & Mid(_UpdateResults(i).NewDate, 7, 2) & "/" & Mid(_UpdateResults(i).NewDate, 1, 4)
                    Case "H" 'held a batch for audit
                      dr("colStatus") = "Rel/Held for Audit"
                      If _UpdateResults(i).OrigBatchStatus = "C" Then
                        dr("colServerMsg") = "Released a batch for audit - " & trimmedUpdateResult
                      ElseIf _UpdateResults(i).OrigBatchStatus = "O" Then
                        dr("colServerMsg") = "Released a batch for audit - " & trimmedUpdateResult
                      ElseIf _UpdateResults(i).OrigBatchStatus = "R" Then
                        dr("colServerMsg") = "Re-held a batch released for Payment  - " & trimmedUpdateResult
                      ElseIf _UpdateResults(i).OrigBatchStatus = "V" Then
                        dr("colServerMsg") = "Re-held a voided batch - " & trimmedUpdateResult
                      End If
                      dr("colAudit") = Mid(_UpdateResults(i).NewDate, 5, 2) & "/" & Mid(_UpdateResults(i).NewDate, 7, 2) & "/" & Mid(_UpdateResults(i).NewDate, 1, 4)
                    Case "R" 'released a batch for payment
                      dr("colStatus") = "Rel for Payment"
                      If _UpdateResults(i).OrigBatchStatus = "H" Then
                        dr("colServerMsg") = "Released a batch for payment - " & trimmedUpdateResult
                      End If
                      dr("colPmt") = Mid(_UpdateResults(i).NewDate, 5, 2) & "/" & Mid(_UpdateResults(i).NewDate, 7, 2) & "/" & Mid(_UpdateResults(i).NewDate, 1, 4)
                    Case "P" 'paid a batch
                      dr("colStatus") = "Paid"
                      dr("colServerMsg") = trimmedUpdateResult
                      dr("colPaid") = Mid(_UpdateResults(i).NewDate, 5, 2) & "/" & Mid(_UpdateResults(i).NewDate, 7, 2) & "/" & Mid(_UpdateResults(i).NewDate, 1, 4)

                    Case "V" 'voided a batch
                      dr("colStatus") = "Void"
                      dr("colServerMsg") = "Voided a batch  - " & trimmedUpdateResult
                  End Select
                End If 'M or Q
                ' User and time are set after every successful action, so all three success
                ' branches end with the server's audit values.
                dr("colUserId") = _UpdateResults(i).AuditID
                dr("colTime") = Mid(_UpdateResults(i).AuditTime, 1, 2) & ":" & Mid(_UpdateResults(i).AuditTime, 3, 2) & ":" & Mid(_UpdateResults(i).AuditTime, 5, 2)

              ' Errors set only the state and the message; the row's data columns keep their
              ' earlier values.
              Case "1", "2", "3", "8", "9" 'command error
                dr("colStateChanged") = "Command error"
                dr("colServerMsg") = trimmedUpdateResult
              Case "C", "H", "P", "U", "V", "W", "Z" 'action error
                dr("colStateChanged") = "Action error"
                dr("colServerMsg") = trimmedUpdateResult
              ' An unrecognised code sets the state without changing colServerMsg.
              Case Else
                dr("colStateChanged") = "Unknown Error"
            End Select 'colChanged
            Exit For
          End If
        Next
      Next

      dt.AcceptChanges()

      ' The progress display is closed only when the table was found.
      TELTANORGlobal.CloseProgress()

    End If
  End Sub

  ''' <summary>
  ''' Builds the environment table from split reply records: district from characters 1-2, status
  ''' code from character 5, and status text from the 30 characters starting at 6.
  ''' </summary>
  Protected Friend Sub AddBatchEnvironmentToGrid(ByVal strBatchRecords As String())
    Dim dt As New DataTable

    Try
      _BatchEnvironment_Dataset = New DataSet

      Dim dr As DataRow
      Dim dc As New DataColumn

      dc.ColumnName = "colDistrict"
      dc.DataType = System.Type.GetType("System.String")
      dt.Columns.Add(dc)

      dc = New DataColumn
      dc.ColumnName = "colStatus"
      dc.DataType = System.Type.GetType("System.String")
      dt.Columns.Add(dc)

      dc = New DataColumn
      dc.ColumnName = "colEnableBatch"
      dc.DataType = System.Type.GetType("System.String")
      dt.Columns.Add(dc)

      dc = New DataColumn
      dc.ColumnName = "colAllowRev"
      dc.DataType = System.Type.GetType("System.String")
      dt.Columns.Add(dc)

      dc = New DataColumn
      dc.ColumnName = "colUpdateTime"
      dc.DataType = System.Type.GetType("System.String")
      dt.Columns.Add(dc)

      dc = New DataColumn
      dc.ColumnName = "colStatusCode"
      dc.DataType = System.Type.GetType("System.String")
      dt.Columns.Add(dc)

      dc = New DataColumn
      dc.ColumnName = "colBatchChanged"
      dc.DataType = System.Type.GetType("System.String")
      dt.Columns.Add(dc)

      With strBatchRecords
        For x As Integer = 0 To UBound(strBatchRecords)
          dr = dt.NewRow
          dr("colDistrict") = Mid(strBatchRecords(x).ToString, 1, 2)
          dr("colStatus") = Mid(strBatchRecords(x).ToString, 6, 30)
          dr("colStatusCode") = Mid(strBatchRecords(x).ToString, 5, 1)
          ' Code "S" sets colEnableBatch "Y" and colAllowRev "N", "R" sets both to "Y", and any
          ' other code, including "N", sets both to "N".
          Select Case Mid(strBatchRecords(x).ToString, 5, 1)
            Case "S"
              dr("colEnableBatch") = "Y"
              dr("colAllowRev") = "N"
            Case "R"
              dr("colEnableBatch") = "Y"
              dr("colAllowRev") = "Y"
            Case Else
              dr("colEnableBatch") = "N"
              dr("colAllowRev") = "N"
          End Select
          dr("colUpdateTime") = ""
          dr("colBatchChanged") = "Original"
          dt.Rows.Add(dr)
        Next
        dt.AcceptChanges()
        _BatchEnvironment_Dataset.Tables.Add(dt)
      End With
    Catch ex As Exception
      ' Any failure while building leaves the environment DataSet as Nothing rather than half
      ' filled.
      _BatchEnvironment_Dataset = Nothing
    End Try
  End Sub 'AddBatchEnvironmentToGrid

  ''' <summary>
  ''' Merges environment update results into the environment table by position: i advances only when
  ''' the current result's district (characters 3-4) matches the row. Results must therefore come
  ''' back in the same district order as the rows, and rows without a matching result are left
  ''' unchanged.
  ''' </summary>
  Protected Friend Sub UpdateBatchEnvironmentGrid(ByVal strBatchRecords As String())
    Dim dt As DataTable
    dt = _BatchEnvironment_Dataset.Tables("Table1")

    Dim dr As DataRow

    Dim i As Integer = 0

    For Each dr In dt.Rows
      ' Stops matching once every result has been used; the rows after that are left alone.
      If UBound(strBatchRecords) >= i Then
        If dr("colDistrict").ToString() = Mid(strBatchRecords(i), 3, 2) Then
          ' Character 2 "0" means success: the code comes from character 1, the status text from
          ' the 30 characters at 8, and the time from characters 46-51, so "123456" is shown as
          ' "12:34:56".
          If Mid(strBatchRecords(i), 2, 1) = "0" Then
            dr("colBatchChanged") = "Success"
            dr("colStatusCode") = Mid(strBatchRecords(i), 1, 1)
            dr("colStatus") = Mid(strBatchRecords(i), 8, 30)
            dr("colUpdateTime") = Mid(strBatchRecords(i), 46, 2) & ":" & Mid(strBatchRecords(i), 48, 2) & ":" & Mid(strBatchRecords(i), 50, 2)
          Else
            ' On failure, the row's existing status code restores the flags: "N" disables both,
            ' while "R" and "S" set colAllowRev only.
            dr("colBatchChanged") = "Failed"
            If dr("colStatusCode").ToString() = "N" Then 'power not set up for batch
              dr("colEnableBatch") = "N"
              dr("colAllowRev") = "N"
            ElseIf dr("colStatusCode").ToString() = "R" Then 'set up for batch with revolving numbers
              dr("colAllowRev") = "Y"
            ElseIf dr("colStatusCode").ToString() = "S" Then 'set up for batch with standard kind
              dr("colAllowRev") = "N"
            End If
          End If
          i += 1
        End If
      End If
    Next
    dt.AcceptChanges()

    TELTANORGlobal.CloseProgress()

  End Sub

#End Region ' "Protected/Friend methods"

#Region "Private methods"

  ''' <summary>
  ''' Handles the reply to an environment search, detaching itself first so the next reply is not
  ''' routed here.
  ''' </summary>
  Protected Friend Sub ProcessBatchEnvironment(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

    RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessBatchEnvironment

    _IsProcessing = True
    _IsSearching = False

    Dim strBatchEnvironmentInfo As String()

    ' The header's strRec_Size value is passed to SplitRecords along with the cached records to
    ' split them.
    Dim intTotalRecsReturned As Integer = CInt(MH.strRec_Size)
    Dim strRecords As String() = EntryPoint._SCB.Records

    _RecordCount = 0

    System.Windows.Forms.Application.DoEvents()

    'check for Nothing before looping thru rec list
    If strRecords(LBound(strRecords)) Is Nothing Then
      ' An empty first cache slot means no records came back: the grid and toolbar are hidden and
      ' the method returns, leaving the environment DataSet as it was.
      EntryPoint._mainForm.DisplayStatus("No records found")
      EntryPoint._mainForm.qgBatchRecords.Visible = False
      EntryPoint._mainForm.tsBatch.Visible = False
      _IsProcessing = False
      Exit Sub
    End If

    ' A specific search checks only the first record: character 5 equal to "N" marks the district
    ' as not set up, and anything else marks it as set up.
    If Me._IsSpecificSearch = True Then
      If Mid(strRecords(0), 5, 1) = "N" Then
        booEnvironmentSet = False 'power not set up for batch
      Else
        booEnvironmentSet = True 'power set up for batch
      End If
    Else
      strBatchEnvironmentInfo = EntryPoint.SplitRecords(strRecords, intTotalRecsReturned)
      'add the info to the array
      AddBatchEnvironmentToGrid(strBatchEnvironmentInfo)
    End If
    _IsProcessing = False
  End Sub 'ProcessBatchEnvironment

  ''' <summary>
  ''' Handles a batch search reply: for a specific search it only records whether anything came
  ''' back; otherwise it splits the records, parses each one into _SearchData and builds the grid
  ''' DataSet.
  ''' </summary>
  Protected Friend Sub ProcessBatchSearch(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
    Dim strBatchInfo As String()

    RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessBatchSearch

    _IsProcessing = True
    _IsSearching = False

    Dim intTotalRecsReturned As Integer = CInt(MH.strRec_Size)
    Dim strRecords As String() = EntryPoint._SCB.Records
    ' Reset before the checks, so an empty reply or a specific-search reply leaves a count of 0.
    _RecordCount = 0

    System.Windows.Forms.Application.DoEvents()

    'this if block only processes batch records for the purposes of seeing if
    'the batch environment flag for the specified district is turned on and
    'therefore the information from the batch record should not be added to the grid
    If _IsSpecificSearch Then
      ' Any record at all counts as set up; the reply content itself is not examined.
      If strRecords(LBound(strRecords)) Is Nothing Then
        booEnvironmentSet = False 'power not set up for batch
      Else
        booEnvironmentSet = True 'power set up for batch
      End If
      TELTANORGlobal.CloseProgress()
      _IsProcessing = False
      Exit Sub
    End If

    'check for Nothing before looping thru rec list
    If strRecords(LBound(strRecords)) Is Nothing Then
      EntryPoint._mainForm.DisplayStatus("No records found")
      ' _NotForGrid keeps the grid and toolbar visible when the search was not made for the grid.
      If Not _NotForGrid Then
        EntryPoint._mainForm.qgBatchRecords.Visible = False
        EntryPoint._mainForm.tsBatch.Visible = False
      End If
      _IsProcessing = False
      Exit Sub
    End If

    'split the records into an array of strings
    strBatchInfo = EntryPoint.SplitRecords(strRecords, intTotalRecsReturned)

    'redim the array to hold the records
    ReDim _SearchData(UBound(strBatchInfo))

    'set the number of records in the data member
    _RecordCount = UBound(strBatchInfo) + 1
    ' _SearchData holds one entry per split record, and _RecordCount is that number. A record
    ' that fails to parse keeps its empty batch, and the remaining records are still parsed.
    For i As Integer = LBound(strBatchInfo) To UBound(strBatchInfo)
      Try
        'Add a new record in the array
        _SearchData(i) = New BatchSearchData("dummy")
        ' The progress text counts from 1; for example, index 2 of ten records shows "Processing 3
        ' of 10 records".
        EntryPoint._mainForm.DisplayStatus("Processing " & i + 1 & " of " & UBound(strBatchInfo) + 1 & " records")
        'parse each record into an array
        _SearchData(i).APBatch = _SearchData(i).APBatch.FromString(strBatchInfo(i).ToString, EntryPoint._MySocketProxy.ServerDataType)
        ' Pumping messages for each record keeps the status text updating during long replies.
        System.Windows.Forms.Application.DoEvents()
      Catch ex As Exception

      End Try
    Next

    'clean up and add items to data set
    EntryPoint._mainForm.DisplayStatus("Updating grid")
    ' AddDataToDataSet reads _SearchData, so it must run after the parse loop has filled every
    ' entry.
    AddDataToDataSet()
    EntryPoint._mainForm.DisplayStatus("Processing complete")

    _IsProcessing = False
  End Sub 'ProcessBatchSearch

  ''' <summary>
  ''' Handles the add reply: parses the first cached record as a batch and stores its number in
  ''' strAddedBatchNumber, or four spaces when no record came back.
  ''' </summary>
  Protected Friend Sub BatchAddDone(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
    RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf BatchAddDone

    _IsProcessing = True
    _IsUpdating = False

    Dim strRecords As String() = EntryPoint._SCB.Records
    Dim strReturned As String = ""
    If strRecords(0) IsNot Nothing Then
      Dim addedBatch As New GLDSYS.BATCH("new")

      ' For the QDBI data type, the record is extended by 23 spaces before it is parsed.
      If EntryPoint._MySocketProxy.ServerDataType = "QDBI" Then
        strRecords(0) &= Space(23)
      End If
      addedBatch = addedBatch.FromString(strRecords(0), EntryPoint._MySocketProxy.ServerDataType)
      strAddedBatchNumber = addedBatch.No
    Else
      strAddedBatchNumber = "    "
    End If

    _IsProcessing = False
  End Sub 'BatchAddDone

  ''' <summary>
  ''' Handles one chunk's update reply. It stays attached between chunks and detaches only on the
  ''' last one, because Update attaches it once for all chunks.
  ''' </summary>
  Protected Friend Sub BatchUpdateDone(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

    If _LastBatch Then
      RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf BatchUpdateDone
    End If

    _IsProcessing = True
    _IsUpdating = False

    Dim strBatchInfo As String()

    Dim intTotalRecsReturned As Integer = CInt(MH.strRec_Size)
    Dim strRecords As String() = EntryPoint._SCB.Records

    Dim y As Integer = 0
    Dim intNumRecs As Integer = 0

    System.Windows.Forms.Application.DoEvents()

    'split the records into an array of strings
    strBatchInfo = EntryPoint.SplitRecords(strRecords, intTotalRecsReturned)

    ' Count of records split from this reply, added to _RecordCount so the count totals across all
    ' chunks.
    intNumRecs = UBound(strBatchInfo) + 1

    Try
      ' The first reply allocates exactly as many slots as it has records; later replies extend
      ' the array with Preserve and write from offset y. Example: after 3 results, a reply of 2
      ' gives y = 3 and a new upper bound of 3 - 1 + 1 + 1 = 4, which is five slots.
      If _UpdateResults Is Nothing Then
        'this is the first update socket callback to handle
        ReDim _UpdateResults(UBound(strBatchInfo))
        y = 0
      Else
        y = _UpdateResults.Length
        ' If the reply split into an empty first record, the array is not grown, and the bound
        ' check in the loop below skips all writing.
        If strBatchInfo(0) Is Nothing Then
          'do not preserve and expand the array if the rec returned is all spaces
        Else
          ReDim Preserve _UpdateResults(_UpdateResults.Length - 1 + UBound(strBatchInfo) + 1)
        End If
      End If

      _RecordCount += intNumRecs
      'set the number of records in the data member
      If EntryPoint._MySocketProxy.ServerDataType = "QDBI" Then
        Dim intLengthAdd As Integer = 17
        For i As Integer = 0 To UBound(strBatchInfo)
          ' Stops before writing past the end of the array when it was not grown.
          If (y + i) >= _UpdateResults.Length Then Exit For
          With _UpdateResults(y + i)

            .Action = Mid(strBatchInfo(i), 1, 1)
            .ResultCode = Mid(strBatchInfo(i), 2, 1)
            .District = Mid(strBatchInfo(i), 3, 2)
            .FiscalYear = Mid(strBatchInfo(i), 5, 2)
            .BatchNumber = Mid(strBatchInfo(i), 7, 4)
            .NewBatchType = Mid(strBatchInfo(i), 11, 1)
            .NewBatchStatus = Mid(strBatchInfo(i), 12, 1)
            .NewDDFlag = Mid(strBatchInfo(i), 13, 1)
            .NewDescription = Mid(strBatchInfo(i), 14, 30)

            .NewDueDateFlag = Space(1)
            .NewDueDateLock = Space(8)
            .NewDueDateLast = Space(8)
            .NewDate = Mid(strBatchInfo(i), 61 - intLengthAdd, 8)
            .AuditID = Mid(strBatchInfo(i), 69 - intLengthAdd, 4)
            .AuditTime = Mid(strBatchInfo(i), 73 - intLengthAdd, 8)
            .OrigBatchType = Mid(strBatchInfo(i), 81 - intLengthAdd, 1)
            .OrigBatchStatus = Mid(strBatchInfo(i), 82 - intLengthAdd, 1)
            .OrigDDFlag = Mid(strBatchInfo(i), 83 - intLengthAdd, 1)
            .OrigDescription = Mid(strBatchInfo(i), 84 - intLengthAdd, 30)
            .OrigAuditId = Mid(strBatchInfo(i), 114 - intLengthAdd, 4)
            .Reserved = Mid(strBatchInfo(i), 118 - intLengthAdd, 18)
            .Message = Mid(strBatchInfo(i), 136 - intLengthAdd, 60)
          End With
        Next
      Else
        ' Other data types carry the full layout, with the due-date fields at 44-60 and the
        ' 60-character message starting at 136.
        For i As Integer = 0 To UBound(strBatchInfo)
          If (y + i) >= _UpdateResults.Length Then Exit For
          With _UpdateResults(y + i)

            .Action = Mid(strBatchInfo(i), 1, 1)
            .ResultCode = Mid(strBatchInfo(i), 2, 1)
            .District = Mid(strBatchInfo(i), 3, 2)
            .FiscalYear = Mid(strBatchInfo(i), 5, 2)
            .BatchNumber = Mid(strBatchInfo(i), 7, 4)
            .NewBatchType = Mid(strBatchInfo(i), 11, 1)
            .NewBatchStatus = Mid(strBatchInfo(i), 12, 1)
            .NewDDFlag = Mid(strBatchInfo(i), 13, 1)
            .NewDescription = Mid(strBatchInfo(i), 14, 30)

            .NewDueDateFlag = Mid(strBatchInfo(i), 44, 1)
            .NewDueDateLock = Mid(strBatchInfo(i), 45, 8)
            .NewDueDateLast = Mid(strBatchInfo(i), 53, 8)
            .NewDate = Mid(strBatchInfo(i), 61, 8)
            .AuditID = Mid(strBatchInfo(i), 69, 4)
            .AuditTime = Mid(strBatchInfo(i), 73, 8)
            .OrigBatchType = Mid(strBatchInfo(i), 81, 1)
            .OrigBatchStatus = Mid(strBatchInfo(i), 82, 1)
            .OrigDDFlag = Mid(strBatchInfo(i), 83, 1)
            .OrigDescription = Mid(strBatchInfo(i), 84, 30)
            .OrigAuditId = Mid(strBatchInfo(i), 114, 4)
            .Reserved = Mid(strBatchInfo(i), 118, 18)
            .Message = Mid(strBatchInfo(i), 136, 60)
          End With
        Next
      End If

    Catch ex As Exception

    End Try

    ' Only the final chunk triggers UpdateGrid, so the results of all chunks are applied together.
    If _LastBatch Then
      EntryPoint._mainForm.DisplayStatus("")
      UpdateGrid() 'update the grid if last batch in a batch grid update
    End If

    _IsProcessing = False
  End Sub 'BatchUpdateDone

  ''' <summary>
  ''' Handles the environment update reply: detaches itself, splits the records and merges them
  ''' through UpdateBatchEnvironmentGrid, which also closes the progress display.
  ''' </summary>
  Protected Friend Sub BatchEnvironmentUpdateDone(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

    RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf BatchEnvironmentUpdateDone

    _IsProcessing = True
    _IsUpdating = False

    Dim intTotalRecsReturned As Integer = CInt(MH.strRec_Size)
    Dim strRecords As String() = EntryPoint._SCB.Records

    Dim strBatchUpdateInfo As String()

    ' Reset here and not updated afterwards, so RecordCount reads 0 after an environment update.
    _RecordCount = 0

    System.Windows.Forms.Application.DoEvents()

    'split the records into an array of strings
    strBatchUpdateInfo = EntryPoint.SplitRecords(strRecords, intTotalRecsReturned)

    'add the info to the array
    UpdateBatchEnvironmentGrid(strBatchUpdateInfo)

    _IsProcessing = False
  End Sub 'BatchEnvironmentUpdateDone

#End Region ' "Private methods"

End Class 'InfoBatches
