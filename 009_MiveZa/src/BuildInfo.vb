''' <summary>
''' Turns the assembly version into a date: Build counts days after 1 January 2000 and Revision
''' counts two-second steps, so Build 100, Revision 1800 gives 10 April 2000 01:00:00.
''' </summary>
Public Class BuildInfo
    Public Shared Function getBuildDateTime() As DateTime
        Dim ass As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim asb As Version = ass.GetName().Version

        Dim buildDateTime As New DateTime(2000, 1, 1)
        buildDateTime = buildDateTime.AddDays(asb.Build)
        buildDateTime = buildDateTime.AddSeconds(asb.Revision * 2)
        Return buildDateTime
    End Function
End Class
