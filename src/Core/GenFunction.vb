Imports System.Configuration
Imports System.IO
Imports System.Web

Namespace Cylaza.Mediware.CAS.Core
    Public Class GenFunction
        ''' <summary>
        ''' Sends a request whose session holds no signed-in user (no UserCode) to the sign-in page
        ''' of the LoginPage setting.
        ''' </summary>
        Public Sub CheckSession()
            If Convert.ToString(HttpContext.Current.Session("UserCode")).Length = 0 Then
                HttpContext.Current.Response.Redirect(ConfigurationManager.AppSettings("LoginPage"))
            End If
        End Sub

        ''' <summary>
        ''' Appends a tab-separated line (time, message, exception type and message, ModuleName,
        ''' FormName) to the log file of the LogFile setting.
        ''' </summary>
        Public Sub AddToLogFile(ByVal Message As String, ByVal ex As Exception, ByVal ModuleName As String, ByVal FormName As String)
            Dim LogFile As String = HttpContext.Current.Server.MapPath(ConfigurationManager.AppSettings("LogFile"))
            Directory.CreateDirectory(Path.GetDirectoryName(LogFile))
            File.AppendAllText(LogFile, String.Join(vbTab, Now.ToString("yyyy-MM-dd HH:mm:ss"), Message, ex.GetType.FullName & ": " & ex.Message, ModuleName, FormName) & vbLf)
        End Sub
    End Class
End Namespace
