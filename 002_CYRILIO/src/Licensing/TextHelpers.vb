Namespace Licensing
''' <summary>
''' Dates as the SQL text of the sales-book queries: the start and the end of a day. FormatDateOne also
''' goes into a Desktop file name, so it holds no characters a file name can't take.
''' </summary>
Module TextHelpers
    Public Function FormatDateOne(ByVal value As Date) As String
        Return value.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Function FormatDateTwo(ByVal value As Date) As String
        Return value.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture) & " 23:59:59"
    End Function
End Module
End Namespace
