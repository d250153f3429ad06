Option Strict On
Option Explicit On

Partial Public Class setup_introduction

    '''<summary>
    '''litHead control.
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents litHead As Global.System.Web.UI.WebControls.Literal

    '''<summary>
    '''RadCodeBlock1 control.
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RadCodeBlock1 As Global.Telerik.Web.UI.RadCodeBlock

    '''<summary>
    '''Head1 control.
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead

    '''<summary>
    '''RadScriptManager1 control.
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RadScriptManager1 As Global.Telerik.Web.UI.RadScriptManager

    '''<summary>
    '''RadAjaxManager1 control.
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RadAjaxManager1 As Global.Telerik.Web.UI.RadAjaxManager

    '''<summary>
    '''Image1 control.
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Image1 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''PasswordstateInstance control.
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PasswordstateInstance As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''PrimaryLabel control.
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PrimaryLabel As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''HAlabel control.
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HAlabel As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''PrimaryTable control.
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PrimaryTable As Global.System.Web.UI.HtmlControls.HtmlTable

    '''<summary>
    '''HATable control.
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HATable As Global.System.Web.UI.HtmlControls.HtmlTable

    '''<summary>
    '''BeginButton1 control.
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BeginButton1 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''MainPanel control.
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MainPanel As Global.Telerik.Web.UI.RadAjaxPanel

    '''<summary>
    '''form1 control.
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

End Class
