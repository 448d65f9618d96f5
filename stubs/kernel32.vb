' Stand-in for the two kernel32.dll locale functions that common_parameter declared
' (GetUserDefaultLCID, GetLocaleInfoA); Mono cannot load kernel32. Answers from CultureInfo.

Public Module kernel32

    Public Function GetUserDefaultLCID() As Integer
        Return CultureInfo.CurrentCulture.LCID
    End Function

    ''' <summary>
    ''' Writes the decimal (LCType 14) or thousands (15) separator of the locale into lpLCData,
    ''' followed by nulls, and returns its length with the terminator; 0 for any other LCType.
    ''' </summary>
    Public Function GetLocaleInfo(ByVal Locale As Integer, ByVal LCType As Integer, ByRef lpLCData As String, ByVal cchData As Integer) As Integer
        Dim format As NumberFormatInfo = CultureInfo.GetCultureInfo(Locale).NumberFormat
        Dim separator As String
        Select Case LCType
            Case 14
                separator = format.NumberDecimalSeparator
            Case 15
                separator = format.NumberGroupSeparator
            Case Else
                Return 0
        End Select
        If separator.Length + 1 > cchData Then Return 0
        lpLCData = separator & New String(vbNullChar, cchData - separator.Length)
        Return separator.Length + 1
    End Function

End Module
