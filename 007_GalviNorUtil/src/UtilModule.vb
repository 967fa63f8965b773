Option Explicit On
Option Infer Off
Option Strict On

Imports System.IO
Imports Microsoft.Win32
Imports System.Text
Imports System.Globalization
Imports System.Windows.Forms
Imports System.Security.Permissions
Imports System.Reflection


''' <summary>
''' Sentinel convention used throughout: Decimal.MaxValue means no value and prints as "---";
''' Decimal.MinValue is the threshold marker and prints as "0". IsValidNumber rejects both.
''' </summary>
Public Module UtilModule


    Private Const NONE_CAPTION As Integer = 903

    ''' <summary>
    ''' The no-value sentinel (see above), for values that have not been calculated.
    ''' </summary>
    Public Const DECIMAL_NULL_VALUE As Decimal = Decimal.MaxValue


#Region "Testing value functions"

#Region "IsNullOrEmpty String"

    ''' <summary>
    ''' Test String is either Nothing or equal to EmptyString
    ''' </summary>
    ''' <param name="Value">Value to test</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsNullOrEmptyString(ByVal Value As String) As Boolean
        ' Besides Nothing and "", the words "none" and "aucun" in any case and the exact text
        ' "---" count as empty. FormatNumber prints "---" for Decimal.MaxValue, so a formatted
        ' sentinel reads back as empty. Whitespace alone does not count as empty.
        If String.IsNullOrEmpty(Value) Then
            Return True
        ElseIf Value.ToLower() = "none" Then
            Return True
        ElseIf Value.ToLower() = "aucun" Then
            Return True
        ElseIf Value = "---" Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region "AreAllItemsFromCollectionSameType"

    ''' <summary>
    ''' Test if all the items of a collection are of the same type
    ''' </summary>
    ''' <param name="Values"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AreAllItemsFromCollectionSameType(ByVal Values As List(Of Object)) As Boolean
        Dim ValueType As Object
        Dim Value As Object
        ValueType = Nothing
        Value = Nothing

        ' An empty list returns True. Every item must be non-Nothing, because GetType is
        ' called on each one.
        If Values Is Nothing Then
            Return False
        End If

        For Each Value In Values
            If ValueType Is Nothing Then
                ValueType = Value
            End If

            If Not Value.GetType Is ValueType.GetType() Then
                Return False
            End If
        Next

        Return True
    End Function

#End Region

#Region "Is Valid number"

    ''' <summary>
    ''' Accepts all types of float and test all 
    ''' </summary>
    ''' <param name="Values"></param> 
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AreValidNumbers(ByVal ParamArray Values() As Decimal) As Boolean

        If Values Is Nothing Then
            Return False
        End If

        ' An empty call returns True. Each value goes through the matching IsValidNumber
        ' overload.
        For Each number As Decimal In Values
            If Not IsValidNumber(number) Then
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Accepts all types of float and test all 
    ''' </summary>
    ''' <param name="Values"></param> 
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AreValidNumbers(ByVal ParamArray Values() As Single) As Boolean

        If Values Is Nothing Then
            Return False
        End If

        For Each number As Single In Values
            If Not IsValidNumber(number) Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Accepts decimal and test its bounds.
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsValidNumber(ByVal Value As Decimal) As Boolean
        If Value = Decimal.MaxValue Then
            Return False
        End If
        If Value = Decimal.MinValue Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Accepts double and test its bounds.
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsValidNumber(ByVal Value As Double) As Boolean
        If Double.IsNaN(Value) Then
            Return False
        End If
        ' NaN and this one constant are rejected; infinities and every other value pass.
        If (Value.Equals(7.922816251426434E+28)) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Accepts single and test its bounds.
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsValidNumber(ByVal Value As Single) As Boolean
        ' Only this constant and its negative are rejected; NaN and infinities pass.
        If (Value = 7.9228163E+28F) Then
            Return False
        End If
        If (Value = -7.9228163E+28F) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Test if the denominator in a fractionbe False if denominator is zero.
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsValidDenominator(ByVal Value As Decimal) As Boolean
        If Value = 0 Then
            Return False
        End If
        If Value = Decimal.MaxValue Then
            Return False
        End If
        If Value = Decimal.MinValue Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Test if the denominator in a fractionbe False if denominator is zero.
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsValidDenominator(ByVal Value As Double) As Boolean
        If Value = 0D Then
            Return False
        End If
        ' Zero and the two constants are rejected; NaN passes.
        If (Value = 7.922816251426434E+28) Then
            Return False
        End If
        If (Value = -7.922816251426434E+28) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Test if a value is a valid percentage.  Return -1 if the percentage is valid, 0 if it is out of bounds
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsValidPercentage(ByVal Value As Decimal) As Decimal
        ' Returns a Decimal flag, not a Boolean: -1 for 0 to 100 inclusive, 0 otherwise. CBool
        ' turns -1 into True and 0 into False, which FormatPercentage relies on.
        If IsValidNumber(Value) = False Then
            Return 0
        End If
        If (Value > 100) Then
            Return 0
        End If
        If (Value < 0) Then
            Return 0
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Test if all objects are Nothing
    ''' </summary>
    ''' <param name="Objects">objects to test</param>
    ''' <returns>true/false</returns>
    ''' <remarks></remarks>
    Public Function AreNothing(ByVal ParamArray Objects() As Object) As Boolean
        ' An array of Nothing returns False. An empty array returns True, because no item
        ' contradicts the test.
        If Objects Is Nothing Then
            Return False
        End If
        For Each item As Object In Objects
            If item IsNot Nothing Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Test if all objects are not Nothing
    ''' </summary>
    ''' <param name="Objects">objects to test</param>
    ''' <returns>true/false</returns>
    ''' <remarks></remarks>
    Public Function AreNotNothing(ByVal ParamArray Objects() As Object) As Boolean
        ' True only when every item is not Nothing; an array that is itself Nothing gives False.
        Return Objects IsNot Nothing AndAlso Array.TrueForAll(Objects, Function(item) item IsNot Nothing)
    End Function

    ''' <summary>
    ''' Test if the Object is Nothing
    ''' </summary>
    ''' <param name="Object">object to test</param>
    ''' <returns>true/false</returns>
    ''' <remarks></remarks>
    Public Function IsNothing(ByVal [Object] As Object) As Boolean
        Return [Object] Is Nothing
    End Function

    ''' <summary>
    ''' Test if the Object is not Nothing
    ''' </summary>
    ''' <param name="Object">object to test</param>
    ''' <returns>true/false</returns>
    ''' <remarks></remarks>
    Public Function IsNotNothing(ByVal [Object] As Object) As Boolean
        Return Not IsNothing([Object])
    End Function

    ''' <summary>
    ''' Test if the value is a Treshold
    ''' </summary>
    ''' <param name="Value">value to test</param>
    ''' <returns>true/false</returns>
    ''' <remarks></remarks>
    Public Function IsTreshold(ByVal Value As Decimal) As Boolean
        ' IsValidNumber rejects this same value, so a threshold never counts as a valid
        ' number.
        If Value.Equals(Decimal.MinValue) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Test if the value is a valid number for log.
    ''' </summary>
    ''' <param name="Value">Value to test</param>
    ''' <returns>true/false</returns>
    ''' <remarks></remarks>
    Public Function IsValidLog(ByVal Value As Decimal) As Boolean
        ' Zero and negatives fail, which also covers Decimal.MinValue.
        If Value <= 0 Then
            Return False
        End If
        If Value = Decimal.MaxValue Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Test if the index is valid
    ''' </summary>
    ''' <param name="Value">Index</param>
    ''' <returns>True/False</returns>
    ''' <remarks></remarks>
    Public Function IsValidIndex(ByVal Value As Integer) As Boolean
        ' Only the sign is checked; there is no upper bound against a collection size.
        If (Value >= 0) Then
            Return True
        Else

            Return False
        End If
    End Function

#End Region

    ''' <summary>
    ''' Validate the KeyChar:
    '''     - Digits 
    '''     - '-' for negative number
    '''     - ',' or '.' for decimal separator
    '''     - 'm' for symbol for meter
    ''' </summary>
    ''' <param name="KeyChar">String to test</param>
    ''' <returns>True/False</returns>
    ''' <remarks></remarks>
    Public Function IsValidDigit(ByVal KeyChar As Char) As Boolean

        ' Both '.' and ',' are accepted whatever the culture, so judging the decimal separator
        ' is left to Parse. Only a lowercase 'm' passes.
        If IsNumeric(KeyChar) Or Char.IsControl(KeyChar) Then
            Return True
        Else
            Select Case KeyChar
                Case ChrW(Keys.Back)
                    Return True
                Case "."c, ","c, "-"c
                    Return True
                Case "m"c
                    Return True
                Case Else
                    Return False
            End Select
        End If
    End Function

#End Region

#Region "Formating functions"
    ''' <summary>
    ''' Format integer numbers to be displayed into the GUI+
    ''' </summary>
    ''' <param name="value">a integer number to be formatted.</param>
    ''' <param name="FormatProvider">if provided, format number provided by this providerun</param>
    ''' <returns>number formatted</returns>
    ''' <remarks>if int.maxvalue return "---", if int.minvalue return "0",
    ''' otherwise the number formatted with the FormatProvider.
    ''' </remarks>
    Public Function FormatNumber(value As Integer, Optional FormatProvider As IFormatProvider = Nothing) As String

        ' Integer.MaxValue and Integer.MinValue mirror the Decimal sentinels. Other values use
        ' ToString with the provider, or the current culture when it is Nothing, without group
        ' separators.
        If value.Equals(Integer.MaxValue) Then
            Return "---"
        End If

        If value.Equals(Integer.MinValue) Then
            Return "0"
        End If
        Return value.ToString(FormatProvider)


    End Function

    ''' <summary>
    ''' Format decimal numbers with a specific precision and according to a FormatProvider.
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <param name="Precision">Default value = 1</param>
    ''' <param name="FormatProvider">Default value = Nothing</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FormatNumber(ByVal Value As Decimal, _
                    Optional ByVal Precision As Integer = 1, _
                    Optional ByVal FormatProvider As IFormatProvider = Nothing) As String

        'cases to handle
        ' 1. rounded value is zero.  Return "0".  in this case -(n^-n) == "-0.0" was converted to "0.0"
        ' 2. if number is Decimal.MaxValue, return "---"
        ' 3. if number is Decimal.MinValue, return "0"
        ' 4. if format is not null -> use the format
        ' 5. use default conversion in all other cases (including a case of no decimals "N0").

        Dim NumberFormat As String

        ' Rounding is tested first so that small negatives print "0" instead of "-0.0". With
        ' Precision 1, -0.04 returns "0". Math.Round rounds half to even here, so 0.05 also
        ' returns "0".
        If Math.Round(Value, Precision) = 0 Then
            Return "0" 'test against "0.0"
        End If

        If Precision < 0 Then Precision = 0


        'this way, if you use default value Decimals=1 in your method, the function still works with Zeros<>1 because the value come from outside
        NumberFormat = "N" & Precision

        If (Value = Decimal.MaxValue) Then
            Return "---"
        End If

        If (Value = Decimal.MinValue) Then
            Return "0"
        End If

        If FormatProvider Is Nothing Then
            ' The "N" format adds group separators from the current culture. For example,
            ' 1234.56 with Precision 1 gives "1,234.6" under en-US.
            Return Value.ToString(NumberFormat)
        Else
            Return Value.ToString(NumberFormat, FormatProvider)
        End If
    End Function

    ''' <summary>
    ''' Format percentage, return "---" if the percentage is out of bounds
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <param name="Precision">Default value = 1</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FormatPercentage(Value As Decimal, Optional Precision As Integer = 1) As String
        'Case if the percentage is out-of-bounds
        If Not CBool(IsValidPercentage(Value)) Then
            ' Out-of-range values print "---" through the MaxValue sentinel; valid ones keep
            ' the requested precision.
            Return FormatNumber(Decimal.MaxValue, 1)
        Else
            Return FormatNumber(Value, Precision)
        End If
    End Function


    ''' <summary>
    ''' Format String. If a string is Null or Empty return default value
    ''' </summary>
    ''' <param name="Value">string to format</param>
    ''' <param name="StringFormat">Not used</param>
    ''' <param name="ValueIfNullable">default value to replace Nothing and EmptyString</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FormatString(ByVal Value As String, Optional ByVal StringFormat As String = "", Optional ByVal ValueIfNullable As String = "---") As String
        If IsNullOrEmptyString(Value) Then
            Return ValueIfNullable
        End If
        Return Value
    End Function

    ''' <summary>
    ''' Join a formatted value and its unit symbol, separated by a space: ("kW", "12.5") gives "12.5 kW".
    ''' </summary>
    ''' <param name="Symbol">Unit symbol</param>
    ''' <param name="Value">Formatted value</param>
    ''' <returns>Value followed by the symbol</returns>
    ''' <remarks></remarks>
    Public Function JoinString(ByVal Symbol As String, ByVal Value As String) As String
        Return Value & " " & Symbol
    End Function

    ''' <summary>
    ''' Subtraction of 2 decimals with bound cases any decimal out-of-bounds -> format it as "---"
    ''' </summary>
    ''' <param name="Base">Decimal</param>
    ''' <param name="Proposed">decimal</param>
    ''' <param name="Precision"></param>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    Public Function FormatDifferenceResults(ByVal Base As Decimal, ByVal Proposed As Decimal, _
                                            Optional ByVal Precision As Integer = 1) As String
        ' If either operand is a sentinel, the result prints "---". Two large values of
        ' opposite sign can still overflow Decimal in the subtraction and throw
        ' OverflowException.
        If (IsValidNumber(Base) And IsValidNumber(Proposed)) Then
            Return FormatNumber(Proposed - Base, Precision)
        End If
        Return FormatNumber(Decimal.MaxValue, 0)
    End Function

#End Region

#Region "ValueType parse functions"

    ''' <summary>
    ''' Parse String into decimal. Test bounds if string is a valid number or could cause overflow of the decimal (28 digits MAX)
    ''' </summary>
    ''' <param name="Value">String to be parsed</param>
    ''' <param name="DefaultValue">Return this deafult value if cannot be parsed or exceeds bounds of decimal</param>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    Public Function Parse(ByVal Value As String, Optional ByVal DefaultValue As Decimal = 0) As Decimal

        'WE ARE PARSING USING CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        'BUT ITS POSSIBLE THAT THE STRING VALUE PASSED
        'DOES NOT USE THE CurrentCulture'S NUMBERFORMAT DECIMALSEPARATOR
        'This check removes certain types of exceptions not useful for the users.
        'for eg, if '.' is CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator, and user enters 1,234,456.23
        'to begin a block of code that goes like:
        'IF NOT PARSE(1,234,456.23) RAISE
        'the Format exception from Decimal.TryParse won't occur and we wouldn't see a warning message
        'which is bad as these invalid characters are critical to leave unnoticed
        'if CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator is '.', and user enters 1,23
        'a check for IsValidNumber is added: for eg,
        'IF NOT PARSE(1,23) RAISE

        'Do not remove this block of code.
        If Value.IndexOf(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) > 28 Then
            ' Reached when more than 28 characters precede the decimal separator, for example
            ' a separator at index 29. Value must not be Nothing, since IndexOf is called on
            ' it first.
            Return DefaultValue
        End If

        ' Decimal.TryParse uses the current culture with NumberStyles.Number, so group
        ' separators pass: "1,234,456.23" gives 1234456.23 under en-US. An overflow makes
        ' TryParse fail and return DefaultValue.
        Dim Result As Decimal = 0
        If Decimal.TryParse(Value, Result) Then
            ' A parsed Decimal.MaxValue or MinValue is treated as unparsable, so input text
            ' never yields a sentinel.
            If IsValidNumber(Result) = False Then
                Return DefaultValue
            End If
            Return Result
        Else
            Return DefaultValue
        End If
    End Function

    ''' <summary>
    ''' Run a test before to assign a decimal to avoid overflow of the object (ex. testing a decimal between 10-28 and 1028.
    ''' </summary>
    ''' <param name="Value">Decimal to be tested</param>
    ''' <returns>Same decimal or 0 if decimal is out-of-bounds</returns>
    ''' <remarks></remarks>
    Public Function TryParse(ByVal Value As Decimal) As Decimal
        ' Sentinels collapse to 0; every other value is returned unchanged.
        If IsValidNumber(Value) = False Then
            Return 0
        Else
            Return Value
        End If

    End Function

#End Region

#Region "Control function"

    ''' <summary>
    ''' Disabled control that receive control as parameter. 
    ''' </summary>
    ''' <param name="Control">Winform Control</param>
    ''' <param name="IsEnabled">True to enabled; False to disabled</param>
    ''' <param name="RecursivityON">Set recursivity function before to set IsEnabled value</param>
    ''' <remarks></remarks>
    Public Sub EnabledControl(ByRef [Control] As Control, ByVal [IsEnabled] As Boolean, Optional ByVal RecursivityON As Boolean = False)
        ' Only the children change; the control passed in keeps its own Enabled state. With
        ' recursion on, grandchildren are set before their parent.
        For Each ctrl As Control In [Control].Controls
            If RecursivityON Then
                EnabledControl(ctrl, IsEnabled, True)
            End If
            ctrl.Enabled = IsEnabled
        Next
    End Sub

#End Region

#Region "Extract Path from File"
    ''' <summary>
    ''' Extract complete path
    ''' </summary>
    ''' <param name="Filename">complete path</param>
    ''' <returns>Path without filename</returns>
    ''' <remarks></remarks>
    Public Function ExtractPath(ByVal Filename As String) As String
        If IsNullOrEmptyString(Filename) Then
            Return ""
        End If
        ' Only backslash separates folders, so "C:\a\b.txt" gives "C:\a" and a path written
        ' with '/' gives "".
        Dim I As Integer = Filename.LastIndexOf("\")
        If I < 0 Then
            Return ""
        End If
        Return Filename.Substring(0, I)
    End Function

#End Region

#Region "Trace error"

    ''' <summary>
    ''' Procedure to add exeption error
    ''' </summary>
    ''' <param name="ex">error message</param>
    ''' <remarks>If not used the debugger does not shut down when an error occured</remarks>
    Public Sub ExceptionAppend(Optional ByVal ex As Exception = Nothing)
        ' Nothing is written when no listener is attached. Trace calls are compiled only when
        ' the TRACE constant is defined.
        If Trace.Listeners.Count > 0 Then
            Trace.WriteLine(ex)
        End If
    End Sub

#End Region

#Region "User Control"

    ''' <summary>
    ''' Set the Font
    ''' </summary>
    ''' <param name="UserControl">user control</param>
    ''' <remarks></remarks>
    Public Sub InitializeUserControl(ByRef UserControl As UserControl, ByVal Font As Font)
        UserControl.Font = Font
    End Sub


#End Region

#Region "ImageList Function"
    ''' <summary>
    ''' Set transparency of an ImageList from a ColorBack 
    ''' </summary>
    ''' <param name="ImageList">image list</param>
    ''' <param name="ColorBack">color to put in transparency</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetImageListTransparency(ByVal ImageList As ImageList, ByVal ColorBack As Color) As ImageList
        If ImageList Is Nothing Then
            Return Nothing
        End If

        Dim ImageBitmap As Bitmap
        Dim CountImages As Integer = ImageList.Images.Count
        Dim ImageKey As String

        ' Each keyed image is drawn onto a new bitmap pre-filled with ColorBack and appended
        ' under the same key, so pixels that were transparent now show ColorBack.
        For Each ImageKey In ImageList.Images.Keys
            If Not IsNullOrEmptyString(ImageKey) Then
                ImageBitmap = New Bitmap(ImageList.ImageSize.Width, ImageList.ImageSize.Height)
                Using Graph As Graphics = Graphics.FromImage(ImageBitmap)
                    Graph.Clear(ColorBack)
                    Graph.DrawImage(ImageList.Images(ImageKey), 0, 0)
                End Using
                ImageList.Images.Add(ImageKey, ImageBitmap)
            End If
        Next

        ' CountImages was taken before the copies were added, so removing that many items from
        ' the front leaves only the new bitmaps. Images without a usable key are not copied
        ' and are dropped here.
        For index As Integer = 0 To CountImages - 1
            ImageList.Images.RemoveAt(0)
        Next

        ' The same ImageList instance is modified in place and returned.
        Return ImageList
    End Function

#End Region

#Region "Icon Function"

#End Region


#Region "Calculate Center Position"
    Public Function CalculateCenterPosition(ByVal SmallerSize As Size, ByVal BiggerSize As Size) As Point
        Dim x As Integer = 0
        Dim y As Integer = 0

        ' CInt rounds half to even: (100 - 45) / 2 = 27.5 becomes 28, while (100 - 47) / 2 =
        ' 26.5 becomes 26. A smaller size that exceeds the bigger one gives negative offsets.
        y = CInt((BiggerSize.Height - SmallerSize.Height) / 2)
        x = CInt((BiggerSize.Width - SmallerSize.Width) / 2)

        Return New Point(x, y)
    End Function
#End Region


#Region "Convert ByteArray to String"

    ''' <summary>
    ''' Convert ByteArray to String
    ''' </summary>
    ''' <param name="Bytes"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ByteArrayToString(ByVal Bytes As Byte()) As String
        ' This uses ASCII decoding, so every byte above 127 becomes '?'. Bytes must not be
        ' Nothing.
        Return New ASCIIEncoding().GetString(Bytes)
    End Function

#End Region

#Region "CapitalizeFirstLetterOfEachWordInString"
    ''' <summary>
    ''' Capitalized Words in a text string
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CapitalizedWords(ByVal Value As String) As String
        'If the string is Nothing or Empty return the string
        If IsNullOrEmptyString(Value) Then
            ' "none", "aucun" and "---" are also returned unchanged.
            Return Value
        End If

        'Position of the last space found in the string
        Dim SpacePosition As Integer = 0

        'Character used to capitalize
        Dim CapitalChar As Char
        CapitalChar = Char.ToUpper(Value.Chars(0))
        'String to capitalize
        Dim StrSubPart As String
        StrSubPart = Value.Substring(1, Value.Length - 1)
        'Store the first character to capitalize
        Value = CapitalChar & StrSubPart

        ' Only spaces split words, and letters after the first are left as they are: "aBC dEF"
        ' becomes "ABC DEF". Char.ToUpper uses the current culture.
        Do
            'Test if there is a space
            SpacePosition = Value.IndexOf(" ", SpacePosition + 1)
            If SpacePosition < 0 Then
                'No more space in the rest of the string or Length = 0 => exit
                Exit Do
            End If

            If SpacePosition = Value.Length - 1 Then
                'The last character is a space -> nothing left to capitalize
                Exit Do
            End If

            'Recuperate the first character after the space if it is a Capital => Do not change
            CapitalChar = Char.ToUpper(Value.Chars(SpacePosition + 1))

            'Recreate the new Value
            Dim StrSubPart1 As String = Value.Substring(0, SpacePosition + 1)
            ' The length is the remainder after the capitalized character. In "ab cd" the
            ' space is at 2, so this takes Substring(4, 1), which is "d".
            StrSubPart = Value.Substring(SpacePosition + 2, Value.Length - 1 - (SpacePosition + 1))
            Value = StrSubPart1 & CapitalChar & StrSubPart
        Loop
        Return Value
    End Function
    ''' <summary>
    ''' Capitalized the First Letter Of a string
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CapitalizedFirstLetter(ByVal Value As String) As String
        'If the string is Nothing or Empty return the string
        If IsNullOrEmptyString(Value) Then
            Return Value
        End If

        'Character used to capitalize
        Dim CapitalChar As Char
        CapitalChar = Char.ToUpper(Value.Chars(0))
        'String to capitalize
        Dim StrSubPart As String
        StrSubPart = Value.Substring(1, Value.Length - 1)
        'Store the first character to capitalize
        Value = CapitalChar & StrSubPart

        Return Value
    End Function

#End Region

#Region "ConvertToChar"
    ''' <summary>
    ''' Conver KeyCode to a Char 
    ''' </summary>
    ''' <param name="KeyCode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ConvertToChar(ByVal KeyCode As Integer) As Char
        ' Top-row and numeric-keypad digits map to the same character. Keys.Subtract is the
        ' keypad minus key only.
        Select Case KeyCode
            Case Keys.D0, Keys.NumPad0
                Return "0"c
            Case Keys.D1, Keys.NumPad1
                Return "1"c
            Case Keys.D2, Keys.NumPad2
                Return "2"c
            Case Keys.D3, Keys.NumPad3
                Return "3"c
            Case Keys.D4, Keys.NumPad4
                Return "4"c
            Case Keys.D5, Keys.NumPad5
                Return "5"c
            Case Keys.D6, Keys.NumPad6
                Return "6"c
            Case Keys.D7, Keys.NumPad7
                Return "7"c
            Case Keys.D8, Keys.NumPad8
                Return "8"c
            Case Keys.D9, Keys.NumPad9
                Return "9"c
            Case Keys.Subtract
                Return "-"c
            Case Keys.ShiftKey 'Shift not considered
                ' Returning Nothing from a Char function yields ChrW(0).
                Return Nothing
            Case Keys.Escape 'Escape not considered
                Return Nothing
            Case Else
                ' Other codes convert directly, so Keys.A (65) gives an uppercase "A". A code
                ' with modifier flags set is above 65535 and makes Convert.ToChar throw
                ' OverflowException.
                Return Convert.ToChar(KeyCode)
        End Select
    End Function

#End Region

#Region "Get List Of String HashCode"

    Public Function GetListOfStringHashCode(ByVal Value As List(Of String)) As Integer
        If Value Is Nothing Then
            Return 0
        End If

        ' Seeded with the list's own hash, which List(Of T) does not override, so two lists
        ' with equal content usually give different results. XOR makes element order
        ' irrelevant, and a pair of equal strings cancels out. Elements must not be Nothing.
        Dim result As Integer = Value.GetHashCode

        For Each Elem As String In Value
            result = result Xor Elem.GetHashCode
        Next

        Return result
    End Function

#End Region


#Region "Remove special carac"
    Public Function RemoveSpecialCarac(ByVal value As String) As String
        ' Spaces, underscores and quotes are kept: "A-1/2" becomes "A12".
        Dim BadCarac() As Char = New Char() {"/"c, "%"c, "-"c, "*"c, "+"c, "\"c, "."c, ","c, ";"c, ":"c, "="c, "$"c, "&"c, "("c, ")"c, "@"c, "!"c, "?"c, "^"c, "#"c}
        ' "none", "aucun" and "---" also return "".
        If IsNullOrEmptyString(value) Then
            Return ""
        End If
        For i As Integer = 0 To BadCarac.Length - 1
            value = value.Replace(BadCarac(i), "")
        Next
        Return value
    End Function
#End Region

#Region "List of String to String"
    ''' <summary>
    ''' Join a list of strings with a separator followed by a space
    ''' </summary>
    ''' <param name="List">strings to join</param>
    ''' <param name="Separator">Default value = ","</param>
    ''' <returns>joined string, "" if the list is Nothing</returns>
    ''' <remarks></remarks>
    Public Function ListOfStringToString(ByVal List As List(Of String), Optional ByVal Separator As Char = ","c) As String
        If List Is Nothing Then
            Return ""
        End If

        Dim Result As String
        Result = ""
        For Each Item As String In List
            ' Every item is followed by the separator and a space, then the last pair is
            ' trimmed: {"a", "b"} gives "a, b". An empty list gives "".
            Result = Result & Item & Separator & " "
        Next

        'Remove the last separator
        If Result.Length >= 2 AndAlso Result.Substring(Result.Length - 2, 2).Equals(Separator & " ") Then
            Result = Result.Remove(Result.Length - 2, 2)
        End If
        Return Result
    End Function
#End Region

#Region "Adjust width by item length"
    Public Sub AdjustDropDownWidth(ByRef Combobox As ComboBox)
        If Combobox Is Nothing Then
            Exit Sub
        End If

        Combobox.Invalidate(True)

        Dim MaxItemLength As Integer = 0
        For Each item As Object In Combobox.Items
            ' The width estimate is (longest length - 1) x 5.6 pixels, so a 21-character item
            ' gives 112. If every item has at most one character, the width is left unchanged.
            If (item.ToString.Length - 1) > MaxItemLength Then
                MaxItemLength = item.ToString.Length - 1
            End If
        Next
        If MaxItemLength = 0 Then
            Exit Sub
        End If

        Combobox.DropDownWidth = CInt(MaxItemLength * 5.6D)

        ' The drop-down is never narrower than the combo box itself.
        If Combobox.DropDownWidth < Combobox.Width Then
            Combobox.DropDownWidth = Combobox.Width
        End If
    End Sub


    Public Sub AdjustControlWidth(ByRef Value As Control, Optional ByVal Minimum As Integer = 0, Optional Maximum As Integer = Integer.MaxValue)
        If Value Is Nothing Then
            Exit Sub
        End If

        Value.Invalidate(True)
        Dim Size As Integer

        ' Adds 20 pixels of padding to the measured text, so text 80 pixels wide gives 100.
        ' Minimum is applied before Maximum, so Maximum wins if the two conflict.
        Size = 20 + TextRenderer.MeasureText(Value.Text, Value.Font).Width
        If Size < Minimum Then
            Size = Minimum
        End If
        If Size > Maximum Then
            Size = Maximum
        End If
        Value.Width = Size

    End Sub
#End Region

#Region "Convert Date to String"
    Public Function DateToString(ByVal Value As DateTime, Optional Separator As Char = "/"c) As String
        ' DateTime.MinValue stands for no date and prints "".
        If Value.Equals(DateTime.MinValue) Then
            Return ""
        End If

        Dim Day As String = ""
        Dim Month As String = ""
        Dim Year As String = ""
        ' The order is always day, month, year whatever the culture. Day and month are padded
        ' to two digits; the year is not.
        If Value.Day < 10 Then
            Day = Day & "0"
        End If
        Day = Day & Value.Day.ToString()

        If Value.Month < 10 Then
            Month = Month & "0"
        End If
        Month = Month & Value.Month.ToString()

        Year = Value.Year.ToString()

        Return Day & Separator & Month & Separator & Year
    End Function
#End Region

#Region "Is Valid Separator"
    Public Function GetGlobalizationSeparator() As String
        ' This is the same culture that Parse and Decimal.TryParse use, since
        ' CultureInfo.CurrentCulture is the current thread's culture.
        Return Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator
    End Function

#End Region

#Region "Copy to Clipboard"
    Public Sub AddToClipboard(ByVal Value As String)
        If Not IsNullOrEmptyString(Value) Then
            Dim data As New DataObject
            Dim separator As String = ""

            Dim dataFormat As Stream
            data.SetText(Value)
            ' The comma-separated format carries an empty stream; the text itself is set
            ' separately above.
            dataFormat = New MemoryStream(Encoding.UTF8.GetBytes(separator))
            data.SetData(DataFormats.CommaSeparatedValue, dataFormat)
            ' True keeps the data on the clipboard after the application exits. Clipboard
            ' calls need an STA thread.
            Clipboard.SetDataObject(data, True)
        End If


    End Sub

#End Region

#Region "Unit Test Assert Helper Functions"

    ''' <summary>
    ''' Return true if expected == actual, with an allowed precision
    ''' When more than allowed precision, terminating 0 are irrelevant (2.1 == 2.100000000000000000000000000000)
    ''' </summary>
    ''' <param name="Expected">The value you expect</param>
    ''' <param name="Actual">The actual value</param>
    ''' <param name="Precision">The allowed precision DEFAULT 10 decimals</param>
    ''' <returns>true if precision respected or false</returns>
    Public Function AreAlmostEqual(ByVal Expected As Decimal, ByVal Actual As Decimal, Optional ByVal Precision As Integer = 10) As Boolean
        ' 10 ^ -Precision is computed as a Double and then converted, so Precision 10 gives
        ' 0.0000000001. A difference exactly equal to it still passes.
        Dim AllowedDiff As Decimal = CDec(10 ^ -Precision)

        ' Equal values return True before the validity check, so two identical sentinels
        ' compare as equal. A sentinel against any other value returns False.
        If Not Expected.Equals(Actual) Then
            If Not AreValidNumbers(Expected, Actual) Then
                Return False
            End If

            If Math.Abs(Expected - Actual) > AllowedDiff Then
                Return False
            End If
        End If
        Return True
    End Function

#End Region

#Region "Excel"

    ''' <summary>
    ''' Check if Excel is Instaleed
    ''' </summary>
    ''' <param name="Interactive">
    ''' if True a window is utilised to ask the user to cancel the action
    ''' </param>
    ''' <returns>True if installed, False if not</returns>
    ''' <remarks></remarks>
    Public Function IsExcellInstalled(Optional ByVal Interactive As Boolean = True) As Boolean

        Try
            Dim registryPermission As RegistryPermission
            registryPermission = New RegistryPermission( _
                System.Security.Permissions.RegistryPermissionAccess.Read, _
                "HKEY_CURRENT_USER\Software\Microsoft\Office\")

            ' A SecurityException from this demand returns False at once, with no prompt even
            ' when Interactive is True.
            registryPermission.Demand()
        Catch ex As System.Security.SecurityException
            'Error when dealing with Registry Key.
            Return False
        End Try


        Dim regKey As RegistryKey = Nothing
        Try
            regKey = Registry.LocalMachine

            'Microsoft Office 95 - 2007
            Dim OfficeKey As Microsoft.Win32.RegistryKey
            ' Builds keys such as "SOFTWARE\Microsoft\Office\11.0\Excel\InstallRoot\" for
            ' versions 8 to 14. A non-empty Path value under any of them counts as found.
            For Version As Integer = 8 To 14 'so far 14 versions (Excel 95 to Excel 2007)
                OfficeKey = regKey.OpenSubKey("SOFTWARE\Microsoft\Office\" & Version.ToString() & ".0\Excel\InstallRoot\", False)
                If OfficeKey IsNot Nothing Then
                    If Not IsNullOrEmptyString(CType(OfficeKey.GetValue("Path"), String)) Then
                        'found path of microsoft office for version ...
                        'c:\Program Files\Microsoft Office <version>\Office <version> (11.8131.6360)
                        Return True
                    End If
                    OfficeKey.Close()
                End If
            Next
        Catch e As Exception
            ' Registry errors are traced and then treated as not found.
            ExceptionAppend(e)
        Finally
            ' Close registry
            If regKey IsNot Nothing Then
                regKey.Close()
            End If
        End Try

        If Not Interactive Then
            Return False
        End If

        Dim Msg, Title As String
        Msg = "Import operation aborted. Make sure you have Excel (Excel 97 to Excel 2007 supported) installed on this computer before trying to import streams. Press OK to try to import. Press Cancel to abort import operation."
        Title = "Cannot detect Excel on your computer"
        ' With Interactive True, choosing OK returns True, so True can also mean the user
        ' chose to go on without detection.
        If (System.Windows.Forms.DialogResult.Cancel = System.Windows.Forms.MessageBox.Show(Msg, Title, MessageBoxButtons.OKCancel)) Then
            Return False
        End If
        Return True
    End Function

#End Region

#Region "Conversion to PDF"
    Public Function FormatFilenameToPDF(ByVal Filename As String) As String
        Dim Ext As Integer = -1
        If (Not Filename.Contains(".")) Then
            Return Filename
        End If

        ' Cuts at the last '.' anywhere in the string: "report.xlsx" becomes "report.pdf".
        ' Text without a dot is returned unchanged. Filename must not be Nothing.
        Ext = Filename.LastIndexOf(".")
        If Ext <> -1 Then
            Return Filename.Substring(0, Ext) & ".pdf"
        Else
            Return Filename
        End If

    End Function

#End Region

#Region "Remove Handlers" ' call this function to list all handlers

    ''' <summary>
    ''' Remove all the handlers 
    ''' Only temporary, usefull when you assign the events to many controls. 
    '''   The events are declared and handles only one times 
    '''   and only assigned to the controls. 
    '''   This way maintenance is easier (ex. at the end of the project, remove all the events handlers 
    '''                                   and rewrire the code manually where you need the events to occur 
    '''                                   instead of having uneeded events.)
    ''' </summary>
    ''' <param name="ctrl">Control</param>
    ''' <remarks></remarks>
    Public Sub RemoveAllHandlers(ctrl As System.ComponentModel.IComponent)
        If ctrl Is Nothing Then
            Exit Sub
        End If

        ' Reads the non-public Events property and the private head, handler, key and next
        ' members of EventHandlerList by name (see GetEventListField). If a name is not found,
        ' GetProperty or GetField returns Nothing and the following GetValue call throws.
        Dim evtMulticastProp As System.Reflection.PropertyInfo = ctrl.[GetType]().GetProperty("Events", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
        Dim evtList As System.ComponentModel.EventHandlerList = DirectCast(evtMulticastProp.GetValue(ctrl, Nothing), System.ComponentModel.EventHandlerList)
        Dim evtHeadField As FieldInfo = GetEventListField(evtList.[GetType](), "head")

        ' Handlers are gathered into a dictionary first and removed afterwards, so the linked
        ' entries are not altered while they are still being walked.
        Dim eventHandlersDict As New Dictionary(Of Object, [Delegate]())()
        Dim eventEntry As Object = evtHeadField.GetValue(evtList)
        If eventEntry Is Nothing Then
            Exit Sub
        End If

        Dim eventEntryType As Type = eventEntry.[GetType]()

        Dim eventEntryHandlerField As FieldInfo = GetEventListField(eventEntryType, "handler")
        Dim eventEntryKeyField As FieldInfo = GetEventListField(eventEntryType, "key")
        Dim eventEntryNextField As FieldInfo = GetEventListField(eventEntryType, "next")

        HelpAddEntry(eventHandlersDict, eventEntry, eventEntryHandlerField, eventEntryKeyField, eventEntryNextField)

        For Each pair As KeyValuePair(Of Object, [Delegate]()) In eventHandlersDict
            ' Walks each invocation list from its end, which matches Delegate.Remove taking
            ' out the last occurrence of a delegate first. A delegate attached twice is
            ' removed twice.
            For i As Integer = pair.Value.Length - 1 To 0 Step -1
                evtList.RemoveHandler(pair.Key, pair.Value(i))
            Next
        Next

    End Sub

    ''' <summary>
    ''' Private field of EventHandlerList or of its entries. The .NET Framework names them head,
    ''' handler, key and next; Mono names them _head, _handler, _key and _next.
    ''' </summary>
    Private Function GetEventListField(ByVal Type As Type, ByVal Name As String) As FieldInfo
        Dim Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        Return If(Type.GetField(Name, Flags), Type.GetField("_" & Name, Flags))
    End Function

    ''' <summary>
    ''' Recurses once per entry along the next chain, so stack depth equals the number of
    ''' entries. Entries whose handler is Nothing are skipped.
    ''' </summary>
    Private Sub HelpAddEntry(dict As Dictionary(Of Object, [Delegate]()), entry As Object, handlerFI As FieldInfo, _
            keyFI As FieldInfo, nextFI As FieldInfo)
        Dim del As [Delegate] = DirectCast(handlerFI.GetValue(entry), [Delegate])
        Dim eventKey As Object = keyFI.GetValue(entry)
        Dim next_Entry As Object = nextFI.GetValue(entry)

        Dim arrDelegates As [Delegate]() = Nothing
        If del IsNot Nothing Then
            arrDelegates = del.GetInvocationList()
        End If

        If arrDelegates IsNot Nothing AndAlso arrDelegates.Length > 0 Then
            ' Add throws ArgumentException if the same key is met twice.
            dict.Add(eventKey, arrDelegates)
        End If
        If next_Entry IsNot Nothing Then
            HelpAddEntry(dict, next_Entry, handlerFI, keyFI, nextFI)
        End If
    End Sub

    ''' <summary>
    ''' Helper function that list all the event handlers
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <remarks></remarks>
    Public Sub ListAllHandlers(ByVal Value As System.ComponentModel.IComponent)
        ' Collects event keys and their delegates with the same walk as RemoveAllHandlers, but
        ' detaches nothing.
        If Value Is Nothing Then
            Exit Sub
        End If

        Dim Prop As System.Reflection.PropertyInfo = Value.[GetType]().GetProperty("Events", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)

        If Prop Is Nothing Then
            Exit Sub
        End If

        Dim list As System.ComponentModel.EventHandlerList = DirectCast(Prop.GetValue(Value, Nothing), System.ComponentModel.EventHandlerList)
        Dim field As FieldInfo = GetEventListField(list.[GetType](), "head")

        Dim evtHandlersDict As New Dictionary(Of Object, [Delegate]())()
        Dim evtEntry As Object = field.GetValue(list)
        If evtEntry Is Nothing Then
            Exit Sub
        End If
        Dim type As Type = evtEntry.[GetType]()

        Dim fiHandler As FieldInfo = GetEventListField(type, "handler")
        Dim fiKey As FieldInfo = GetEventListField(type, "key")
        Dim fiNext As FieldInfo = GetEventListField(type, "next")

        HelpAddEntry(evtHandlersDict, evtEntry, fiHandler, fiKey, fiNext)

    End Sub

#End Region

#Region "HTML Parser"

    ''' <summary>
    ''' Extract FileName From Path
    ''' </summary>
    ''' <param name="path">path + filename</param>
    ''' <returns>pure filename</returns>
    ''' <remarks>if there is any extension, the extension is removed</remarks>
    Public Function ExtractFileNameFromPath(ByVal path As String) As String


        ' "none", "aucun" and "---" are returned as they are.
        If IsNullOrEmptyString(path) Then
            Return path
        End If

        Dim filename As String = path

        ' Only backslash separates folders, and only the text from the last '.' on is dropped:
        ' "C:\dir\report.v2.txt" gives "report.v2".
        If filename.Contains("\") Then
            filename = filename.Substring(filename.LastIndexOf("\") + 1)
        End If

        If filename.Contains(".") Then
            filename = filename.Substring(0, filename.LastIndexOf("."))
        End If

        Return filename

    End Function

#End Region

End Module
