''' <summary>
''' Declares a page class with no code of its own beyond Page.
''' </summary>
Public Class CreateAccount
    Inherits System.Web.UI.Page

End Class
