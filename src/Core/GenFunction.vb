Namespace Cylaza.Sysatro.CAS.Core
    ''' <summary>Helpers the housekeeping pages share: browser scripts, the log file, the session check and dates.</summary>
    Public Class GenFunction
        ''' <summary>Runs a script in the browser after a full load or an UpdatePanel postback: a startup script, else a client script block.</summary>
        Public Sub RunScript(ByVal page As System.Web.UI.Page, ByVal script As String, ByVal startup As Boolean)
            If startup Then
                System.Web.UI.ScriptManager.RegisterStartupScript(page, page.GetType(), script, script, True)
            Else
                System.Web.UI.ScriptManager.RegisterClientScriptBlock(page, page.GetType(), script, script, True)
            End If
        End Sub

        ''' <summary>Appends a message and its exception to the day's log file in the folder that web.config names (LogFolder).</summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal text1 As String, ByVal text2 As String)
            Dim folder As String = System.Web.Hosting.HostingEnvironment.MapPath(System.Configuration.ConfigurationManager.AppSettings("LogFolder"))
            System.IO.Directory.CreateDirectory(folder)
            System.IO.File.AppendAllText(System.IO.Path.Combine(folder, "HK_" & Date.Today.ToString("yyyyMMdd") & ".log"),
                Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & " " & text1 & " " & text2 & vbLf & Convert.ToString(ex) & vbLf)
        End Sub

        ''' <summary>Sends the browser to the sign-in page (web.config LoginUrl) when the session holds no hospital code.</summary>
        Public Sub CheckSession()
            Dim context As System.Web.HttpContext = System.Web.HttpContext.Current
            If context.Session("HoCode") Is Nothing Then
                ' Mono loses Redirect's ThreadAbortException in the page's Catch and goes on: the page is hidden so that the redirect goes alone.
                CType(context.Handler, System.Web.UI.Control).Visible = False
                context.Response.Redirect(System.Configuration.ConfigurationManager.AppSettings("LoginUrl"), False)
            End If
        End Sub

        Public Function GetDateString(ByVal value As Date, ByVal format As String) As String
            Return value.ToString(format, System.Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Reads text in exactly the given format; False when it doesn't fit.</summary>
        Public Function ConvertToDate(ByVal text As String, ByRef value As Date, ByVal format As String) As Boolean
            Return Date.TryParseExact(text, format, System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, value)
        End Function
    End Class
End Namespace
