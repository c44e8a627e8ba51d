' Stand-in for the product's login, which is outside this project. The login sets the session
' hospital, Session("HoCode"); this module sets it from the web.config setting "HoCode" when a
' session starts. It is registered as an HTTP module in web.config.
Public Class SessionLogin
    Implements IHttpModule

    Public Sub Init(ByVal application As HttpApplication) Implements IHttpModule.Init
        AddHandler application.PostAcquireRequestState, AddressOf SessionStart
    End Sub

    Private Sub SessionStart(ByVal sender As Object, ByVal e As EventArgs)
        Dim session As HttpSessionState = HttpContext.Current.Session
        If session IsNot Nothing AndAlso session.IsNewSession Then
            session("HoCode") = ConfigurationManager.AppSettings("HoCode")
        End If
    End Sub

    Public Sub Dispose() Implements IHttpModule.Dispose
    End Sub

End Class
