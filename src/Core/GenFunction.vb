Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>
    ''' Helpers shared by the screens: client script and the error log.
    ''' </summary>
    Public Class GenFunction

        ''' <summary>
        ''' Registers a client script block through ScriptManager, so that it reaches the browser on
        ''' full postbacks and on the UpdatePanel's asynchronous ones alike. With addScriptTag True
        ''' the script is wrapped in a jQuery document-ready call.
        ''' </summary>
        Public Sub RunScript(ByVal page As Page, ByVal script As String, Optional ByVal addScriptTag As Boolean = False)
            If addScriptTag Then
                script = "$(document).ready(function() {   " & script & "});"
            End If
            ScriptManager.RegisterClientScriptBlock(page, page.GetType(), Guid.NewGuid().ToString(), script, True)
        End Sub

        ''' <summary>
        ''' Appends the message, the user and hospital it concerns and the exception to the log file
        ''' named by the appSettings key "LogFile" of web.config.
        ''' </summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal userCode As String, ByVal hospitalCode As String)
            File.AppendAllText(HostingEnvironment.MapPath(ConfigurationManager.AppSettings("LogFile")),
                               DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & " User: " & userCode & " Hospital: " & hospitalCode & Environment.NewLine & Convert.ToString(ex) & Environment.NewLine)
        End Sub

    End Class

End Namespace
