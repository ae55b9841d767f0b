' Registration page that keeps a ReturnUrl query value only when it points inside this site. After
' a user is created, it signs them in with a session-only forms cookie and redirects to that
' address, or to the site root.
Imports System.Web.Security
Imports System.Web.UI

Public Class Register
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim returnUrl As String = Request.QueryString("ReturnUrl")
        RegisterUser.ContinueDestinationPageUrl = If(IsLocalUrl(returnUrl), returnUrl, Nothing)
    End Sub

    Private Shared Function IsLocalUrl(ByVal url As String) As Boolean
        If String.IsNullOrEmpty(url) Then Return False
        For Each c As Char In url
            If Char.IsControl(c) Then Return False
        Next
        If url.StartsWith("~/") Then Return True
        If url.StartsWith("/") Then
            ' A leading "//" or "/\" names another host, so only one slash counts: "/x" is local,
            ' "//x" is not.
            Return Not (url.Length > 1 AndAlso (url(1) = "/"c OrElse url(1) = "\"c))
        End If
        Return False
    End Function

    Protected Sub RegisterUser_CreatedUser(ByVal sender As Object, ByVal e As EventArgs) Handles RegisterUser.CreatedUser
        FormsAuthentication.SetAuthCookie(RegisterUser.UserName, False)

        Dim continueUrl As String = RegisterUser.ContinueDestinationPageUrl
        If String.IsNullOrEmpty(continueUrl) Then
            continueUrl = "~/"
        End If
        Response.Redirect(continueUrl)
    End Sub
End Class
