''' <summary>
''' Stand-in for the larger program's sign-in, which is not part of this project: at the start of each
''' session it sets the signed-in user and cost center from appSettings in web.config.
''' </summary>
Public Class SignInStandIn
    Inherits System.Web.HttpApplication

    Protected Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)
        Session("UserCode") = System.Configuration.ConfigurationManager.AppSettings("SignInUserCode")
        Session("HoCode") = System.Configuration.ConfigurationManager.AppSettings("SignInCostCenter")
    End Sub
End Class
