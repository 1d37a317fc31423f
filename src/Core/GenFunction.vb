Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.UI

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>Shared helpers of the pages: session check, log, dates and client script.</summary>
    Public Class GenFunction
        ''' <summary>Sends a request whose session holds no UserCode to the sign-in page.</summary>
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            If context.Session Is Nothing OrElse context.Session("UserCode") Is Nothing Then
                context.Response.Redirect("~/Login.aspx?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl))
            End If
        End Sub

        ''' <summary>Appends the time, the message and the exception to App_Data/ErrorLog.txt.</summary>
        Public Sub AddToLogFile(message As String, ex As Exception, pageName As String, userCode As String)
            Dim folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App_Data")
            Directory.CreateDirectory(folder)
            File.AppendAllText(Path.Combine(folder, "ErrorLog.txt"),
                DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & " " & message & Environment.NewLine &
                If(ex Is Nothing, "", ex.ToString() & Environment.NewLine))
        End Sub

        ''' <summary>Parses text in exactly that format; False and the date untouched when it does not fit.</summary>
        Public Function ConvertToDate(text As String, ByRef result As DateTime, format As String) As Boolean
            Dim parsed As DateTime
            If DateTime.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, parsed) Then
                result = parsed
                Return True
            End If
            Return False
        End Function

        Public Function GetDateString(value As DateTime, format As String) As String
            Return value.ToString(format, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Registers the script on the page, inside $(document).ready when addScriptTag is True.</summary>
        Public Sub RunScript(page As Page, script As String, Optional addScriptTag As Boolean = False)
            If addScriptTag Then script = "$(document).ready(function() {   " & script & "});"
            ScriptManager.RegisterClientScriptBlock(page, page.GetType(), Guid.NewGuid().ToString(), script, True)
        End Sub
    End Class
End Namespace
