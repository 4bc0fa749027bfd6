' Stand-in for the vendor framework TELTANORSystem (not the vendor's code): the enumerations and
' data structures that AP Batch Maintenance uses, written from its callers.
Namespace ConstantsAndStructures.TELTANOREnumerations

    Public Enum GENDERINFO
        Unknown
        Male
        Female
    End Enum

    Public Enum TELTANORCaptionlabelPosition
        Off
        LeftOfControl
        QLabelPositionLeft
    End Enum

    Public Enum TELTANORTextSpec
        STRINGS_ONLY
    End Enum

    Public Enum TELTANORDateOnErrorSpecs
        JustThrowError
        Current
        QDateInvalidDontset
    End Enum

    Public Enum TELTANORDateTimeFormat
        Standard_Date_String
        CCYYMMDD
        QFFullForm
    End Enum

    Public Enum TELTANORDatePickerStyle
        AM2000
        MonthDayYear
        QDP_Custom
    End Enum

    Public Enum TELTANORStatusStripMode
        ShowClickedData
        SDIChildForms
        TopLevelForm
        QSBottomMode
        QSBothMode
    End Enum

    Public Enum DATA_FORM_MODE
        SINGLE_ADD_MODE
        EditMode
        ModeDisplay
        QAdd
        QUpdate
    End Enum

End Namespace

Namespace ConstantsAndStructures.TELTANORDataStructures

    ''' <summary>
    ''' Application, module and task a client works for; sent with every server command.
    ''' </summary>
    Public Structure ServerTaskInfo
        Public Task_App As String
        Public Task_Module As String
        Public Task_Task As String
    End Structure

    <Serializable()>
    Public Structure CONTACTINFO
        Public Address As String
    End Structure

    <Serializable()>
    Public Structure PHONEINFO
        Public Number As String
    End Structure

    ''' <summary>
    ''' One command to the application server: command, option, sub-code (01/02/03 for a command in
    ''' three parts, anything else for one part), a flag and the data, with the record size and
    ''' count of the data where it holds records.
    ''' </summary>
    Public Class ServerCommandInfo
        Public ReadOnly TaskInfo As ServerTaskInfo
        Public ReadOnly Command As String
        Public ReadOnly OptionCode As String
        Public ReadOnly SubCode As String
        Public ReadOnly Flag As String
        Public ReadOnly Data As String
        Public ReadOnly RecSize As Integer
        Public ReadOnly RecCount As Integer

        Public Sub New(ByVal taskInfo As ServerTaskInfo, ByVal command As String, ByVal optionCode As String,
                       ByVal subCode As String, ByVal flag As String, ByVal data As String,
                       Optional ByVal extra1 As String = "", Optional ByVal extra2 As String = "",
                       Optional ByVal recSize As Integer = 0, Optional ByVal recCount As Integer = 0)
            Me.TaskInfo = taskInfo
            Me.Command = command
            Me.OptionCode = optionCode
            Me.SubCode = subCode
            Me.Flag = flag
            Me.Data = data
            Me.RecSize = recSize
            Me.RecCount = recCount
        End Sub
    End Class

End Namespace
