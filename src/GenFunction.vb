Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.UI

''' <summary>
''' Helpers shared by the screens: the session check, the error log, client scripts and dates.
''' </summary>
Public Class GenFunction

    ''' <summary>
    ''' Sends a request whose session holds no hospital code to the sign-in address (appSettings
    ''' SignInUrl), which returns the user to this request's address.
    ''' </summary>
    Public Sub CheckSession()
        Dim context As HttpContext = HttpContext.Current
        If context.Session("HoCode") Is Nothing OrElse context.Session("HoCode").ToString() = "" Then
            context.Response.Redirect(VirtualPathUtility.ToAbsolute(ConfigurationManager.AppSettings("SignInUrl")) &
                                      "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), False)
            ' Response.End stops the page with a ThreadAbortException, which Mono now and then loses
            ' when the caller's Catch takes it. The form's Load comes next, outside that Catch.
            AddHandler CType(context.Handler, Page).Form.Load, Sub(sender, e) context.Response.End()
        End If
    End Sub

    ''' <summary>
    ''' Appends the message and the exception to the day's log file in the folder that appSettings
    ''' LogFolder gives.
    ''' </summary>
    Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal source As String, ByVal user As String)
        Try
            Dim folder As String = ConfigurationManager.AppSettings("LogFolder")
            If HttpContext.Current IsNot Nothing Then folder = HttpContext.Current.Server.MapPath(folder)
            Directory.CreateDirectory(folder)
            File.AppendAllText(Path.Combine(folder, DateTime.Now.ToString("yyyyMMdd") & ".log"),
                               DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & source & " " & user & " " & message &
                               Environment.NewLine & If(ex Is Nothing, "", ex.ToString() & Environment.NewLine))
        Catch
            ' A log that can't be written must not break the screen that reports the error.
        End Try
    End Sub

    ''' <summary>
    ''' Registers the script through ScriptManager, so that it runs after full and partial postbacks
    ''' alike: at the end of the form when isStartupScript, else at its start.
    ''' </summary>
    Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal isStartupScript As Boolean)
        Dim key As String = Guid.NewGuid().ToString()
        If isStartupScript Then
            ScriptManager.RegisterStartupScript(page, page.GetType(), key, script, True)
        Else
            ScriptManager.RegisterClientScriptBlock(page, page.GetType(), key, script, True)
        End If
    End Sub

    ''' <summary>The date value as text in the format; "" for a null value.</summary>
    Public Function GetDateString(ByVal value As Object, ByVal format As String) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CDate(value).ToString(format, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Parses text in the format into dateValue; text that doesn't fit leaves it as it was.</summary>
    Public Sub ConvertToDate(ByVal text As String, ByRef dateValue As Date?, ByVal format As String)
        Dim parsed As Date
        If Date.TryParseExact(text.Trim(), format, CultureInfo.InvariantCulture, DateTimeStyles.None, parsed) Then
            dateValue = parsed
        End If
    End Sub

End Class
