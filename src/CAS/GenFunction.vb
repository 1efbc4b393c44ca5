Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web.UI

Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>General helpers the pages share: scripts, the session check, the log and dates.</summary>
    Public Class GenFunction

        ''' <summary>
        ''' Registers a script for the page, as the page's own RunScript does; with addScriptTag it
        ''' runs once the document is ready.
        ''' </summary>
        Public Sub RunScript(ByVal page As Page, ByVal script As String, Optional ByVal addScriptTag As Boolean = False)
            If addScriptTag Then
                script = "$(document).ready(function() {   " & script & "});"
            End If
            ScriptManager.RegisterClientScriptBlock(page, page.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), script, True)
        End Sub

        ''' <summary>
        ''' Sends a request whose session holds no UserCode to the sign-in address that the setting
        ''' SignInUrl names, with the address to come back to.
        ''' </summary>
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            If Len(context.Session("UserCode")) = 0 Then
                context.Response.Redirect(ConfigurationManager.AppSettings("SignInUrl") & "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), True)
            End If
        End Sub

        ''' <summary>Appends the message, with the exception's stack, to the file the setting LogFile names.</summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal module1 As String, ByVal module2 As String)
            Dim file As String = ConfigurationManager.AppSettings("LogFile")
            Directory.CreateDirectory(Path.GetDirectoryName(file))
            System.IO.File.AppendAllText(file, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & " " & message & If(ex Is Nothing, "", vbCrLf & ex.ToString()) & vbCrLf)
        End Sub

        ''' <summary>Reads text in exactly the given format; returns False and leaves value alone when it does not fit.</summary>
        Public Function ConvertToDate(ByVal text As String, ByRef value As Date, ByVal format As String) As Boolean
            Dim parsed As Date
            If Date.TryParseExact(If(text, "").Trim, format, CultureInfo.InvariantCulture, DateTimeStyles.None, parsed) Then
                value = parsed
                Return True
            End If
            Return False
        End Function

    End Class

End Namespace
