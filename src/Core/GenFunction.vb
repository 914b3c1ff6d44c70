Imports System.Globalization
Imports System.IO
Imports System.Web.Hosting
Imports System.Web.UI

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Helpers the screens share.
    ''' </summary>
    Public Class GenFunction

        ''' <summary>
        ''' Registers the script through ScriptManager, so that it also reaches the browser on
        ''' UpdatePanel partial postbacks. With addScriptTag it is deferred until the document is
        ''' ready. The key is the current second plus a fresh random number, so that several scripts
        ''' registered in one request do not replace each other.
        ''' </summary>
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal addScriptTag As Boolean)
            If addScriptTag Then
                script = "$(document).ready(function() {   " + script + "});"
            End If
            ScriptManager.RegisterClientScriptBlock(page, page.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), script, True)
        End Sub

        ''' <summary>Appends a line to the log file that Web.config's LogFile setting names.</summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal source As String, ByVal remarks As String)
            Dim path As String = HostingEnvironment.MapPath(ConfigurationManager.AppSettings("LogFile"))
            Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
            File.AppendAllText(path, String.Join(" | ", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"), message, source, remarks,
                                                 If(ex Is Nothing, "", ex.ToString().Replace(vbCr, "").Replace(vbLf, " "))) & vbLf)
        End Sub

        ''' <summary>False when the text is not a date in the format.</summary>
        Public Function ConvertToDate(ByVal text As String, ByRef result As DateTime, ByVal format As String) As Boolean
            Return DateTime.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, result)
        End Function
    End Class
End Namespace
