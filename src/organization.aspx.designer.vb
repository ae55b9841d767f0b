Option Strict On
Option Explicit On


Partial Public Class organization

    '''<summary>
    '''fvNewOrg control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents fvNewOrg As Global.System.Web.UI.WebControls.FormView

    '''<summary>
    '''sqlMyOrganizations control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents sqlMyOrganizations As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''gvOrganizations control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents gvOrganizations As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''GetOrganizations control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents GetOrganizations As Global.System.Web.UI.WebControls.SqlDataSource
End Class
