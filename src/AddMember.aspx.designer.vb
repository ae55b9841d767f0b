Option Strict On
Option Explicit On


Partial Public Class AddMember

    '''<summary>
    '''panelCell control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents panelCell As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''tbContactPhone control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbContactPhone As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''btnCheckContact control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnCheckContact As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''panelNewMember control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents panelNewMember As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''ddlOrganizations control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlOrganizations As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''contactFirstName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents contactFirstName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''contactLastName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents contactLastName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''contactEmail control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents contactEmail As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''contactCellNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents contactCellNumber As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''contactCarrierID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents contactCarrierID As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''sqlCarriers control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents sqlCarriers As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''contactPassword control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents contactPassword As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''InsertButton control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents InsertButton As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''ddlOrganizations2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlOrganizations2 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''btnLink control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnLink As Global.System.Web.UI.WebControls.Button
End Class
