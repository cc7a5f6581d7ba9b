''' <summary>
''' Turns values into SQL literal text for queries built by concatenation, and reads loosely typed
''' field values back into typed results. Str2Field quotes text after QuoteConvert doubles its
''' single quotes, while Bool2Field and the Num helpers give numeric text. Each Field2 helper
''' returns a default for empty text, and Field2Date, Field2Bool and Field2Curr also return one on a
''' conversion error. DateFromString merges separate date and time strings into one Date.
''' </summary>
Friend Module SqlWrapper

    Function Str2Field(ByVal strValue As String) As String
        ' In VB, comparing Nothing to String.Empty with = gives True, so Nothing also yields an
        ' empty quoted literal.
        If strValue = String.Empty Then Return "''"
        ' Example: O'Brien becomes 'O''Brien'.
        Return "'" & QuoteConvert(strValue) & "'"
    End Function

    Function Bool2Field(ByVal boolValue) As Integer
        ' The parameter is untyped, so the value is converted to Boolean here; True gives -1 and
        ' anything false gives 0.
        If boolValue Then
            Return -1
        End If
        Return 0
    End Function

#Region " Number Wrappers"
    Function Num2Credit(ByVal strvalue) As String
        ' Non-numeric input returns the Integer 0, which the String return type turns into "0";
        ' "12.5" comes back as "12.5".
        If IsNumeric(strvalue) Then
            strvalue = strvalue.ToString
            If strvalue = String.Empty Then
                Return 0
            Else
                Return strvalue
            End If
        Else
            Return 0
        End If
    End Function

    Function Num2Field(ByVal strValue) As String
        If IsNumeric(strValue) Then
            strValue = strValue.ToString
            If strValue = String.Empty Then
                Return 0
            Else
                Return strValue
            End If
        Else
            Return 0
        End If
    End Function
#End Region

#Region " GetField wrappers "

    Function Field2Str(ByVal vntField) As String
        If vntField Is Nothing OrElse vntField.ToString() = String.Empty Or vntField Is Nothing Then
            Return ""
        Else
            Return vntField.ToString().Trim
        End If
    End Function

    Function Field2Long(ByVal vntField) As Integer
        ' Unlike the other Field2 helpers there is no Try here, so non-integer text raises from
        ' Convert.ToInt32.
        If vntField.ToString() = String.Empty Then
            Return 0
        Else
            Return Convert.ToInt32(vntField)
        End If
    End Function

    Function Field2Date(ByVal vntField) As Date
        Dim dteVar As Date
        Try
            If vntField.ToString() = String.Empty Then
                dteVar = #12/30/1899#
            Else
                dteVar = Convert.ToDateTime(vntField)
            End If
        Catch objEX As Exception
            ' A conversion failure yields the current time, not the fixed value used for empty
            ' text.
            dteVar = Date.Now
        End Try
        Return dteVar
    End Function

    Function Field2Bool(ByVal vntField) As Boolean
        Dim blnVar As Boolean
        Try
            If vntField.ToString() = String.Empty Then
                blnVar = False
            Else
                blnVar = Convert.ToBoolean(vntField)
            End If
        Catch objEx As Exception
            blnVar = False
        End Try
        Return blnVar
    End Function

    Function Field2Curr(ByVal vntField) As Double
        Dim dblVar As Double
        Try
            If vntField.ToString() = String.Empty Then
                dblVar = 0
            Else
                dblVar = Convert.ToDouble(vntField)
            End If
        Catch objEx As Exception
            dblVar = 0
        End Try
        Return dblVar
    End Function

#End Region

    Function QuoteConvert(ByVal strValue As String) As Object
        Dim obj As Object
        obj = Replace(strValue, "'", "''")
        Return obj
    End Function

    Function DateFromString(ByVal DatePart As String, ByVal TimePart As String) As Date
        ' Formatting as ShortDate and parsing again strips any time from DatePart; ShortTime keeps
        ' only hours and minutes from TimePart.
        Dim objDate As Date = CDate(FormatDateTime(CDate(DatePart), DateFormat.ShortDate))
        Dim objTime As Date = CDate(FormatDateTime(CDate(TimePart), DateFormat.ShortTime))
        ' CStr of a midnight date prints only the date, and CStr of a time-only value prints only
        ' the time, so the joined string parses back as one date and time in the current culture.
        Return CDate(CStr(objDate) & " " & CStr(objTime))
    End Function

End Module
