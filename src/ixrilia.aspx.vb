' Page whose load handler wraps an empty block in a catch-all, so loading does nothing.
Imports System.Web
Imports System.Web.UI.WebControls

Public Class ixrilia
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

        Catch ex As Exception

        End Try
    End Sub

End Class
