Imports System.Web.SessionState

''' <summary>
''' Stand-in for the larger program's sign-in, which is not part of this project: it signs in the
''' user that Web.config's SignInHoCode, SignInUserCode and SignInUserName settings name, by setting
''' the session values the screens read.
''' </summary>
Public Class SignInStandIn
    Implements IHttpModule

    Public Sub Init(ByVal application As HttpApplication) Implements IHttpModule.Init
        AddHandler application.PostAcquireRequestState, AddressOf SignIn
    End Sub

    Private Sub SignIn(ByVal sender As Object, ByVal e As EventArgs)
        Dim session As HttpSessionState = CType(sender, HttpApplication).Context.Session
        If session Is Nothing OrElse session("UserCode") IsNot Nothing Then Return
        session("HoCode") = ConfigurationManager.AppSettings("SignInHoCode")
        session("UserCode") = ConfigurationManager.AppSettings("SignInUserCode")
        session("UserName") = ConfigurationManager.AppSettings("SignInUserName")
    End Sub

    Public Sub Dispose() Implements IHttpModule.Dispose
    End Sub
End Class
