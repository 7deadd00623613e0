' Stand-in for the sign-in, which is another program: a request for a page (not a page method)
' whose session has no UserCode gets the user, hospital and store named in web.config appSettings.

Public Class SignInModule
    Implements IHttpModule

    Public Sub Init(ByVal app As HttpApplication) Implements IHttpModule.Init
        AddHandler app.PostAcquireRequestState, AddressOf SignIn
    End Sub

    Private Sub SignIn(ByVal sender As Object, ByVal e As EventArgs)
        Dim context As HttpContext = CType(sender, HttpApplication).Context
        If context.Session Is Nothing OrElse context.Request.PathInfo <> "" OrElse Len(context.Session("UserCode")) > 0 Then Return
        For Each key As String In {"UserCode", "UserName", "HoCode", "StoreCounter"}
            context.Session(key) = ConfigurationManager.AppSettings(key)
        Next
    End Sub

    Public Sub Dispose() Implements IHttpModule.Dispose
    End Sub
End Class
