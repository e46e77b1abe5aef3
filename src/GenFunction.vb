Imports System.Configuration
Imports System.Globalization
Imports System.Web
Imports System.Web.Hosting

Namespace Cylaza.Mediware
Public Class GenFunction

    ''' <summary>
    ''' Stand-in for the hospital's sign-in check, which is no part of this program: it lets the
    ''' call through inside a web request and throws outside one.
    ''' </summary>
    Public Sub CheckSession()
        If HttpContext.Current Is Nothing Then
            Throw New InvalidOperationException("CheckSession needs a web request")
        End If
    End Sub

    ''' <summary>
    ''' Appends the time, the message and the exception to the log file set as "LogFile" in
    ''' Web.config.
    ''' </summary>
    Public Sub AddToLogFile(ByVal sMessage As String, ByVal ex As Exception)
        Dim sPath As String = HostingEnvironment.MapPath(ConfigurationManager.AppSettings("LogFile"))
        IO.File.AppendAllText(sPath, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & " " & sMessage & vbCrLf & ex.ToString() & vbCrLf & vbCrLf)
    End Sub

    ''' <summary>
    ''' Parses sDate in sFormat with the invariant culture into dtValue, and returns whether it
    ''' could.
    ''' </summary>
    Public Function ConvertToDate(ByVal sDate As String, ByRef dtValue As DateTime, ByVal sFormat As String) As Boolean
        Return DateTime.TryParseExact(sDate, sFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, dtValue)
    End Function
End Class
End Namespace
