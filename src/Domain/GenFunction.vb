Imports System.Configuration
Imports System.IO
Imports System.Web.Hosting

Namespace Cylaza.Sysatro.CAS.Domain

    Public Class GenFunction

        ' Appends the message as one line to the log file that the LogFile setting of web.config names.
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal userCode As String, ByVal formName As String)
            Dim _path As String = HostingEnvironment.MapPath(ConfigurationManager.AppSettings("LogFile"))
            File.AppendAllText(_path, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & Environment.NewLine)
        End Sub

    End Class

End Namespace
