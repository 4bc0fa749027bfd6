' Stand-in for the vendor framework TELTANORSystem (not the vendor's code): the designer-created
' controls, written from how AP Batch Maintenance's forms use them. Properties that only the
' designer sets are plain properties that change nothing.
Imports System.Drawing.Drawing2D
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

Namespace GUI.Controls

    Public Class TELTANORLabel
        Inherits Label

        Public Property BorderColor As Color
        Public Property BorderDashStyle As DashStyle
        Public Property BorderWidth As Single
        Public Property OnFocusForeColor As Color
        Public Property WillDrawBorder As Boolean
    End Class

    Public Class TELTANORCheckBox
        Inherits CheckBox

        ''' <summary>False stops the user from changing Checked; code still can.</summary>
        Public Property Editable As Boolean
            Get
                Return AutoCheck
            End Get
            Set(value As Boolean)
                AutoCheck = value
            End Set
        End Property
    End Class

    Public Class TELTANORTextBox
        Inherits TextBox

        Public Property AllowNegativeNumbers As Boolean
        Public Property AssociateLabel As Label
        Public Property AssociateLabelAutoSize As Boolean
        Public Property AssociateLabelHighlightOnFocus As Boolean
        Public Property AssociateLabelPadding As Integer
        Public Property AssociateLabelPosition As TELTANORCaptionlabelPosition
        Public Property AssociateLabelText As String
        Public Property BackColorOnFocus As Color
        Public Property BackColorOnUnEditable As Color
        Public Property ChangeBackColorOnFocus As Boolean
        Public Property ContentSpec As TELTANORTextSpec
        Public Property EnforceLowerCase As Boolean
        Public Property EnforceNormalCase As Boolean
        Public Property EnforceUpperCase As Boolean
        Public Property HasAssociateLabel As Boolean
        Public Property MoneyPrecision As Integer

        ''' <summary>False makes the box read-only.</summary>
        Public Property Editable As Boolean
            Get
                Return Not [ReadOnly]
            End Get
            Set(value As Boolean)
                [ReadOnly] = Not value
            End Set
        End Property
    End Class

    Public Class TELTANORCommandButton
        Inherits Button

        Public Property DisabledImage As Image
        Public Property DisabledImageFileName As String
        Public Property EnabledImage As Image
        Public Property EnabledImageFileName As String
        Public Property HighlightColor As Color
        Public Property HighlightOnMouseHover As Boolean
        Public Property HighlightPattern As DashStyle
        Public Property HighlightRectOffset As Integer
        Public Property HighlightWidth As Single
    End Class

    Public Class TELTANORDateTimePicker
        Inherits DateTimePicker

        ''' <summary>The date that stands for "no date".</summary>
        Public Shared ReadOnly ZERO_DATE As Date = #12/31/1899#

        Public Property AssociateLabel As Label
        Public Property AssociateLabelAutoSize As Boolean
        Public Property AssociateLabelHighlightOnFocus As Boolean
        Public Property AssociateLabelPadding As Integer
        Public Property AssociateLabelPosition As TELTANORCaptionlabelPosition
        Public Property AssociateLabelText As String
        Public Property BackColorOnUnEditable As Color
        Public Property DateOnError As TELTANORDateOnErrorSpecs
        Public Property DateTimeFormat As TELTANORDateTimeFormat
        Public Property Editable As Boolean = True
        Public Property HasAssociateLabel As Boolean
        Public Property Style As TELTANORDatePickerStyle
    End Class

    ''' <summary>
    ''' A date picker that can show no date. ClearDate, or setting Value to ZERO_DATE, blanks it;
    ''' DateOnScreen is then ZERO_DATE. Any other date, set in code or chosen by the user, shows
    ''' again. Entering a blank picker shows today's date so it can be typed over or picked from
    ''' the calendar; it counts as a date once the user changes it or opens the calendar, and
    ''' goes blank again on leaving if the user did neither.
    ''' </summary>
    Public Class TELTANORDateTimePicker2
        Inherits DateTimePicker

        Public Property AssociateLabel As Label
        Public Property AssociateLabelAutoSize As Boolean
        Public Property AssociateLabelHighlightOnFocus As Boolean
        Public Property AssociateLabelPadding As Integer
        Public Property AssociateLabelPosition As TELTANORCaptionlabelPosition
        Public Property AssociateLabelText As String
        Public Property BackColorOnUnEditable As Color
        Public Property ChangeBackColorOnFocus As Boolean
        Public Property DateOnError As TELTANORDateOnErrorSpecs
        Public Property DateTimeFormat As TELTANORDateTimeFormat
        Public Property Editable As Boolean = True
        Public Property HasAssociateLabel As Boolean
        Public Property Style As TELTANORDatePickerStyle

        Private _cleared As Boolean          ' no date: DateOnScreen is ZERO_DATE
        Private _blank As Boolean            ' the blank format is on screen
        Private _internal As Boolean         ' Value being changed by this class, not the user
        Private _savedFormat As DateTimePickerFormat
        Private _savedCustomFormat As String

        ''' <summary>Shows no date.</summary>
        Public Sub ClearDate()
            _cleared = True
            SetBlank(True)
        End Sub

        ''' <summary>The date shown, or ZERO_DATE when none is.</summary>
        Public ReadOnly Property DateOnScreen As Date
            Get
                If _cleared Then Return TELTANORDateTimePicker.ZERO_DATE
                Return MyBase.Value.Date
            End Get
        End Property

        ''' <summary>ZERO_DATE blanks the picker; any other date shows.</summary>
        Public Shadows Property Value As Date
            Get
                Return MyBase.Value
            End Get
            Set(value As Date)
                MyBase.Value = value
                ApplyValue()
            End Set
        End Property

        Private Sub ApplyValue()
            If MyBase.Value.Date = TELTANORDateTimePicker.ZERO_DATE Then
                ClearDate()
            Else
                _cleared = False
                SetBlank(False)
            End If
        End Sub

        Private Sub SetBlank(blank As Boolean)
            If blank = _blank Then Return
            If blank Then
                _savedFormat = Format
                _savedCustomFormat = CustomFormat
                Format = DateTimePickerFormat.Custom
                CustomFormat = " "
            Else
                CustomFormat = _savedCustomFormat
                Format = _savedFormat
            End If
            _blank = blank
            Invalidate() ' Mono does not repaint for a new format
        End Sub

        Protected Overrides Sub OnValueChanged(e As EventArgs)
            If _internal Then Return
            ApplyValue()
            MyBase.OnValueChanged(e)
        End Sub

        ''' <summary>Shows today's date in a blank picker; it stays "no date" until the user changes it.</summary>
        Private Sub ShowToday()
            _internal = True
            Try
                MyBase.Value = Date.Today
            Finally
                _internal = False
            End Try
            SetBlank(False)
            Refresh()
            ' Mono finds the part (day, month, year) a click is on from where it last drew each
            ' part, so draw now, before the click that may be under way is handled.
            Using g As Graphics = CreateGraphics()
                OnPaint(New PaintEventArgs(g, ClientRectangle))
            End Using
        End Sub

        Protected Overrides Sub OnEnter(e As EventArgs)
            If _cleared AndAlso _blank Then ShowToday()
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            ' Mono may move the focus only after handling the click.
            If _cleared AndAlso _blank Then ShowToday()
            MyBase.OnMouseDown(e)
        End Sub

        Private Sub PickerDropDown(sender As Object, e As EventArgs) Handles Me.DropDown
            ' Opening the calendar takes the date it shows, even if the user then picks that same
            ' date (which raises no ValueChanged) or closes it without picking. (Mono raises
            ' DropDown without calling OnDropDown, so this is a handler.)
            If _cleared AndAlso _blank Then ShowToday()
            _cleared = False
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            If _cleared Then SetBlank(True)
            MyBase.OnLeave(e)
        End Sub
    End Class

    Public Class TELTANORGridNET
        Inherits DataGridView

        Public Enum GridColumnType
            NonSpecific
        End Enum

        Public Property AllowAddNew As Boolean
        Public Property ChangeCellOnRightClick As Boolean
        Public Property ColumnType As GridColumnType
        Public Property FileSaveLocation As String
        Public Property GlobalGLDSYSDistrict As Object
        Public Property GridBold As Boolean
        Public Property GridFont As Font
        Public Property GrowingCombo As Boolean
        Public Property HeaderBold As Boolean
        Public Property HeaderFont As Font
        Public Property ImportBypassRowsWithDuplicateData As Boolean
        Public Property ImportColumns As Integer
        Public Property ImportMaximumRows As Integer
        Public Property InterceptTabs As Boolean
        Public Property JustCalculateNoOfPages As Boolean
        Public Property Persistence As Boolean
        Public Property PresetNewAccountClassColumnWithWildCards As Boolean
        Public Property RowHeight As Integer
        Public Property SmartCombo As Boolean
        Public Property WordWrap As Boolean

        ''' <summary>True lets the user edit the cells that are not ReadOnly.</summary>
        Public Property Editable As Boolean
            Get
                Return Not [ReadOnly]
            End Get
            Set(value As Boolean)
                If value Then
                    EditMode = DataGridViewEditMode.EditOnEnter
                    [ReadOnly] = False
                Else
                    EditMode = DataGridViewEditMode.EditProgrammatically
                    [ReadOnly] = True
                End If
            End Set
        End Property

        ''' <summary>Makes row <paramref name="row"/> current; 1 is the first row.</summary>
        Public Sub GoToRow(row As Integer)
            Dim index As Integer = row - 1
            If index < 0 OrElse index >= Rows.Count OrElse Not Rows(index).Visible Then Return
            Dim col As Integer = -1
            If CurrentCell IsNot Nothing AndAlso Columns(CurrentCell.ColumnIndex).Visible Then
                col = CurrentCell.ColumnIndex
            Else
                Dim first As DataGridViewColumn = Columns.GetFirstColumn(DataGridViewElementStates.Visible)
                If first IsNot Nothing Then col = first.Index
            End If
            If col >= 0 Then CurrentCell = Rows(index).Cells(col)
        End Sub

        ''' <summary>Value of the cell at column <paramref name="col"/> and row <paramref name="row"/> (both from 0).</summary>
        Public Function GetCellValue(col As Integer, row As Integer) As Object
            Return Rows(row).Cells(col).Value
        End Function

        ''' <summary>Row index of the current cell, or -1.</summary>
        Public ReadOnly Property GetCurrentRow As Integer
            Get
                If CurrentCell Is Nothing Then Return -1
                Return CurrentCell.RowIndex
            End Get
        End Property

        ''' <summary>Column index of the current cell, or -1.</summary>
        Public ReadOnly Property GetCurrentColumn As Integer
            Get
                If CurrentCell Is Nothing Then Return -1
                Return CurrentCell.ColumnIndex
            End Get
        End Property

        ' Mono's check box cells neither use TrueValue/FalseValue (a "Y"/"N" column shows and saves
        ' as if it held Booleans) nor raise CurrentCellDirtyStateChanged. On Mono the grid draws and
        ' ticks those cells itself (a click, or Space, which Mono turns into a content click): a tick
        ' stores TrueValue or FalseValue in the cell at once and raises CurrentCellDirtyStateChanged.
        Private Shared ReadOnly OnMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing

        Private Function CheckColumn(col As Integer, row As Integer) As DataGridViewCheckBoxColumn
            If Not OnMono OrElse col < 0 OrElse row < 0 Then Return Nothing
            Return TryCast(Columns(col), DataGridViewCheckBoxColumn)
        End Function

        Private Shared Function IsTicked(column As DataGridViewCheckBoxColumn, value As Object) As Boolean
            If column.TrueValue IsNot Nothing Then Return Convert.ToString(value) = Convert.ToString(column.TrueValue)
            If TypeOf value Is CheckState Then Return CType(value, CheckState) = CheckState.Checked
            Return TypeOf value Is Boolean AndAlso CBool(value)
        End Function

        Private Sub Tick(column As DataGridViewCheckBoxColumn, cell As DataGridViewCell)
            If cell.ReadOnly Then Return
            Dim ticked As Boolean = Not IsTicked(column, cell.Value)
            If ticked Then
                cell.Value = If(column.TrueValue, CObj(True))
            Else
                cell.Value = If(column.FalseValue, CObj(False))
            End If
            OnCurrentCellDirtyStateChanged(EventArgs.Empty)
            InvalidateCell(cell)
        End Sub

        Protected Overrides Sub OnCellContentClick(e As DataGridViewCellEventArgs)
            Dim column As DataGridViewCheckBoxColumn = CheckColumn(e.ColumnIndex, e.RowIndex)
            If column Is Nothing Then
                MyBase.OnCellContentClick(e)
            Else
                Tick(column, Rows(e.RowIndex).Cells(e.ColumnIndex))
            End If
        End Sub

        Protected Overrides Sub OnCellBeginEdit(e As DataGridViewCellCancelEventArgs)
            ' Mono would write the check box's Boolean over the cell's value when the edit ends.
            MyBase.OnCellBeginEdit(e)
            If CheckColumn(e.ColumnIndex, e.RowIndex) IsNot Nothing Then e.Cancel = True
        End Sub

        Protected Overrides Sub OnCellPainting(e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            Dim column As DataGridViewCheckBoxColumn = CheckColumn(e.ColumnIndex, e.RowIndex)
            If e.Handled OrElse column Is Nothing Then Return
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All And Not DataGridViewPaintParts.ContentForeground)
            Dim box As Size = CheckBoxRenderer.GetGlyphSize(e.Graphics, VisualStyles.CheckBoxState.UncheckedNormal)
            Dim at As New Point(e.CellBounds.X + (e.CellBounds.Width - box.Width) \ 2,
                                e.CellBounds.Y + (e.CellBounds.Height - box.Height) \ 2)
            CheckBoxRenderer.DrawCheckBox(e.Graphics, at, If(IsTicked(column, e.Value),
                VisualStyles.CheckBoxState.CheckedNormal, VisualStyles.CheckBoxState.UncheckedNormal))
            e.Handled = True
        End Sub
    End Class

End Namespace
