''' <summary>
''' Program-wide state and the small conversions the forms share. Dates travel as CCYYMMDD text;
''' TELTANORDateTimePicker.ZERO_DATE stands for "no date".
''' </summary>
Module modGlobal

  Public _HatchColors As Color()
  Public lngReturnStat As Long
  Public strServerReturnMsg As String = ""
  Public strAddedBatchNumber As String = ""
  Public _BatchData As New InfoBatches
  Public __ShuttingDown As Boolean
  Public _UsersecBCUPDT As New BCUPDT
  Public _UsersecAPDCTL As New APDCTL
  Public strTask As String = ""
  Public booFirstTimeLoad As Boolean

  ''' <summary>ZERO_DATE gives "00000000".</summary>
  Public Function getCCYYMMDDStringFromDate(ByVal dteDate As Date) As String
    If isZeroDate(dteDate) Then Return "00000000"
    Return dteDate.ToString("yyyyMMdd")
  End Function

  ''' <summary>DBNull for a blank, zero or invalid date, as the result goes into a DateTime column.</summary>
  Public Function getDateFromCCYYMMDDString(ByVal strDate As String) As Object
    Dim dteDate As Date
    If Date.TryParseExact(strDate, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dteDate) Then Return dteDate
    Return DBNull.Value
  End Function

  Public Function isZeroDate(ByVal dteDate As Date) As Boolean
    Return dteDate.Date = GUI.Controls.TELTANORDateTimePicker.ZERO_DATE
  End Function

  ''' <summary>HHMMSS (leading zeros may be missing) as HH:MM:SS.</summary>
  Public Function MakeTime(ByVal strTime As String) As String
    strTime = Microsoft.VisualBasic.Right("000000" & Trim(strTime), 6)
    Return Mid(strTime, 1, 2) & ":" & Mid(strTime, 3, 2) & ":" & Mid(strTime, 5, 2)
  End Function

  Public Function BooleanToHPYesNo(ByVal booValue As Boolean, ByVal booLowerCase As Boolean) As String
    Dim strValue As String = IIf(booValue, "Y", "N")
    If booLowerCase Then Return strValue.ToLower
    Return strValue
  End Function

  Public Function HPYesNoToBoolean(ByVal strValue As String) As Boolean
    Return Trim(strValue).ToUpper = "Y"
  End Function

  ''' <summary>How many pieces of intSize characters strData holds; a short last piece counts as one.</summary>
  Public Function CountRecs(ByVal strData As String, ByVal intSize As Integer) As Integer
    Return CInt(Math.Ceiling(Len(strData) / intSize))
  End Function

End Module
