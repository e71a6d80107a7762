Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Helpers shared by the screens: the error log and client scripts.
    ''' </summary>
    Public Class GenFunction
        ''' <summary>
        ''' Appends a dated line to the log file that the LogFile appSetting of web.config names.
        ''' </summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal userCode As String, ByVal pageName As String)
            Dim path As String = System.Web.Hosting.HostingEnvironment.MapPath(System.Configuration.ConfigurationManager.AppSettings("LogFile"))
            System.IO.File.AppendAllText(path, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & " " & userCode & " " & pageName & " " & Convert.ToString(ex) & Environment.NewLine)
        End Sub

        ''' <summary>
        ''' Registers a script block on the page; with addScriptTag it waits for the document to be ready.
        ''' </summary>
        Public Sub RunScript(ByVal page As System.Web.UI.Page, ByVal script As String, Optional ByVal addScriptTag As Boolean = False)
            If addScriptTag Then
                script = "$(document).ready(function() {   " + script + "});"
            End If
            System.Web.UI.ScriptManager.RegisterClientScriptBlock(page, page.GetType(),
                    DateTime.Now.ToString("yyyyMMddHHmmss") + CStr(Rnd(1500)), script, True)
        End Sub
    End Class
End Namespace
