' Stand-in for the maker's shared page helper GenFunction (the real one is not available).
' Only the members that the GRN page calls, written from their callers.

Public Class GenFunction
    Private Shared ReadOnly LogLock As New Object

    ''' <summary>Registers a client script; every call of a request runs, in call order, also in partial postbacks.</summary>
    Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal flag As Boolean)
        Dim count As Integer = CInt(If(page.Items("GenFunction.RunScript"), 0)) + 1
        page.Items("GenFunction.RunScript") = count
        ScriptManager.RegisterStartupScript(page, page.GetType(), "RunScript" & count.ToString("D4"), script, True)
    End Sub

    Public Function GetDateString(ByVal value As Date, ByVal format As String) As String
        Return value.ToString(format, CultureInfo.InvariantCulture)
    End Function

    Public Function ConvertToDate(ByVal text As String, ByRef result As Date, ByVal format As String) As Boolean
        Return Date.TryParseExact(Trim(text), format, CultureInfo.InvariantCulture, DateTimeStyles.None, result)
    End Function

    Public Sub AddToLogFile(ByVal msg As String, ByVal ex As Exception, Optional ByVal a As String = "", Optional ByVal b As String = "")
        Dim path As String = System.Configuration.ConfigurationManager.AppSettings("LogFile")
        If String.IsNullOrEmpty(path) Then path = IO.Path.Combine(IO.Path.GetTempPath(), "grn.log")
        SyncLock LogLock
            File.AppendAllText(path, Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & msg & " " & a & " " & b & Environment.NewLine &
                               If(ex Is Nothing, "", ex.ToString() & Environment.NewLine))
        End SyncLock
    End Sub

    ''' <summary>Wraps each match of word (both already HTML-encoded) in a red span.</summary>
    Public Shared Function HighlightWord(ByVal text As String, ByVal word As String, ByVal p3 As String) As String
        If String.IsNullOrEmpty(word) OrElse String.IsNullOrEmpty(text) Then Return text
        Return System.Text.RegularExpressions.Regex.Replace(text, System.Text.RegularExpressions.Regex.Escape(word),
            Function(m) "<span style='color:red'>" & m.Value & "</span>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function

    ''' <summary>Ends the request when the session has no signed-in user.</summary>
    Public Sub CheckSession()
        Dim context As HttpContext = HttpContext.Current
        If context.Session Is Nothing OrElse Len(context.Session("UserCode")) <= 0 Then
            context.Response.StatusCode = 401
            context.Response.Write("Session Expired")
            context.Response.End()
        End If
    End Sub
End Class
