<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="introduction.aspx.vb" Inherits="setup_introduction" ViewStateEncryptionMode="Always" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server">
    <link rel="stylesheet" type="text/css" href="~/App_Themes/stylesheet-8000.css" />
<script src="/App_JScript/jquery-3.4.1.min.js" type="text/javascript"></script>
    <title>Passwordstate</title>
<asp:Literal ID="litHead" runat="server" />
    <style type="text/css">
        .style3
        {
            width: 142px;
        }
        .style4
        {
            width: 164px;
            height: 20px;
        }
    </style>
<telerik:RadCodeBlock ID="RadCodeBlock1" runat="server">
<script type="text/javascript" language="javascript">

    function pageLoad() {
        <% If Session("PassiveNode") = true Then %>
            $find('<%=PrimaryLabel.ClientID() %>').set_visible(false);
            $find('<%=HAlabel.ClientID() %>').set_visible(true);
            $find('<%=PrimaryTable.ClientID() %>').set_visible(false);
            $find('<%=HATable.ClientID() %>').set_visible(true);
            $find('<%=PasswordstateInstance.ClientID() %>').get_items().getItem(1).select();
        <% End If %>
    }

    function showHideInstance() {
        var passiveNode = $('#<%=PasswordstateInstance.ClientID() %> input:checked').val() != 'Primary Instance';
        $('#<%=PrimaryLabel.ClientID() %>, #<%=PrimaryTable.ClientID() %>').toggle(!passiveNode);
        $('#<%=HAlabel.ClientID() %>, #<%=HATable.ClientID() %>').toggle(passiveNode);
    }

    function DisableBeginUpgradeButton1() {
        var beginButton = $('#<%=BeginButton1.ClientID() %>');
        if (beginButton.attr('disabled')) return;
        beginButton.attr('disabled', 'disabled');
        __doPostBack('<%=BeginButton1.UniqueID() %>', '');
    }

</script>
</telerik:RadCodeBlock>
</head>
<body class="helpBody">
    <form id="form1" runat="server">
     <telerik:RadScriptManager ID="RadScriptManager1" runat="server" AsyncPostBackTimeout="3600"></telerik:RadScriptManager>
    <telerik:RadAjaxManager runat="server" ID="RadAjaxManager1" AsyncPostBackTimeout="3600">
    <AjaxSettings>
        <telerik:AjaxSetting AjaxControlID="PasswordstateInstance">
            <UpdatedControls>
                <telerik:AjaxUpdatedControl ControlID="MainPanel" />
            </UpdatedControls>
        </telerik:AjaxSetting>
    </AjaxSettings>
   </telerik:RadAjaxManager>
     <div id="outerPageContainer" class="outerPageContainer">
        <telerik:RadAjaxPanel ID="MainPanel" runat="server" Width="100%" Height="100%" CssClass="mainPanel" style="overflow: auto;">
            <div id="innerPageContainer" class="innerPageContainer" style="overflow: visible;">
                <div id="paddingContainer" class="paddingContainer">
         <div class="title"><asp:Image ID="Image1" runat="server" ImageUrl="~/images/black-welcome-16.png" ImageAlign="Baseline" />&nbsp;Welcome to Passwordstate</div> 
    <div class="line" style="width: 225px;"></div>  
        <!-- Beginning of Content Area -->
         
         Before you can begin to use Passwordstate you must run through a Setup Wizard to specify information which will help create and initialize the database.
         <br /><br />
         Please select which instance of Passwordstate you would like to use for this installation:<br />
         <asp:RadioButtonList ID="PasswordstateInstance" runat="server" RepeatDirection="Horizontal" 
             AutoPostBack="True" onclick="showHideInstance();">
            <asp:ListItem Value="Primary Instance" Selected="True">Primary Instance</asp:ListItem>
            <asp:ListItem Value="High Availability Instance">High Availability Instance</asp:ListItem>
         </asp:RadioButtonList>
        <br />

         <table width="760px" border="0" cellpadding="0" cellspacing="0">
      <tr>
        <td></td>
      </tr>
      <tr>
        <td>&nbsp;</td>
      </tr>
      <tr>
        <td><label id="PrimaryLabel" runat="server">There are three main steps to the Setup Wizard for configuring the <strong>Primary Instance</strong> of Passwordstate:</label>
            <label id="HAlabel" visible="false" runat="server">There is only one step to the Setup Wizard for configuring the <strong>High Availability Instance</strong> of Passwordstate:</label>
            </td>
      </tr>
      <tr>
        <td>&nbsp;</td>
      </tr>
      <tr>
        <td>
        <table id="PrimaryTable" style="width: 760px; padding: 1px;" runat="server">
            <tr>
              <td style="background-color: #0080af; color: #ffffff" class="style4">
                  &nbsp;Step</td>
              <td style="background-color: #0080af; text-align: left; color: #ffffff"> 
                    Description</td>
            </tr>
            <tr>
              <td style="background-color: #f0f1f4; color: #494949; vertical-align: top;">&nbsp;
                </td>
              <td style="background-color: #f0f1f4; color: #494949; vertical-align: top;">&nbsp;
                  </td>
            </tr>
            <tr>
              <td style="background-color: #f0f1f4; color: #494949; vertical-align: top;" class="style4">
                  &nbsp;Database Settings</td>
              <td style="background-color: #f0f1f4; text-align: left; color: #494949">
                    Specify settings allowing the creation of the Passwordstate database, and an SQL Account for Passwordstate to function, or to use an existing blank database</td>
            </tr>
            <tr>
              <td style="background-color: #f0f1f4; color: #494949; vertical-align: top;" class="style4">
                  &nbsp;System Settings</td>
              <td style="background-color: #f0f1f4; text-align: left; color: #494949"> 
                    Customize Passwordstate&#39;s usage by specifying various system settings</td>
            </tr>
            <tr>
              <td style="background-color: #f0f1f4; color: #494949; vertical-align: top;" class="style4">
                  &nbsp;Create Admin Account</td>
              <td style="background-color: #f0f1f4; text-align: left; color: #494949"> 
                    Allows you to create the first 'Security Administrator' account within Passwordstate</td>
            </tr>
            <tr>
              <td style="background-color: #f0f1f4; color: #494949; vertical-align: top;" class="style4">&nbsp;</td>
              <td style="background-color: #f0f1f4; text-align: left; color: #494949"></td>
            </tr>
        </table>    
            
        <table id="HATable" style="width: 760px; padding: 1px;" visible="false" runat="server">
            <tr>
              <td style="background-color: #0080af; color: #ffffff" class="style4">
                  &nbsp;Step</td>
              <td style="background-color: #0080af; text-align: left; color: #ffffff"> 
                    Description</td>
            </tr>
            <tr>
              <td style="background-color: #f0f1f4; color: #494949; vertical-align: top;">&nbsp;
                </td>
              <td style="background-color: #f0f1f4; color: #494949; vertical-align: top;">&nbsp;
                  </td>
            </tr>
            <tr>
              <td style="background-color: #f0f1f4; color: #494949; vertical-align: top;" class="style4">
                  &nbsp;Database Settings</td>
              <td style="background-color: #f0f1f4; text-align: left; color: #494949">
                    Specify settings to connect to an existing database which has been configured with one of the SQL Server replication options.</td>
            </tr>
            <tr>
              <td style="background-color: #f0f1f4; color: #494949; vertical-align: top;" class="style4">&nbsp;</td>
              <td style="background-color: #f0f1f4; text-align: left; color: #494949"></td>
            </tr>
        </table> 
          </td>
      </tr>
      <tr>
        <td>&nbsp;</td>
      </tr>
      <tr>
        <td>
        To begin the setup of Passwordstate, click the &#39;Begin&#39; button below.</td>
      </tr>
      <tr>
        <td>&nbsp;</td>
      </tr>
      <tr>
        <td>&nbsp;</td>
      </tr>
      <tr><td><div class="line"></div></td></tr>
      <tr><td><div style="text-align: right">
      <asp:LinkButton runat="server" ID="BeginButton1" Text="Begin" CssClass="stLink2" 
              OnClientClick="DisableBeginUpgradeButton1(); return false;"></asp:LinkButton></div></td></tr>
      <tr>
        <td>&nbsp;</td>
      </tr>
    </table>
        </div>
                         
        <!-- End of Content Area -->
        <br /><br />
        </div>
        </telerik:RadAjaxPanel>
        </div>
    </form>
</body>
</html>
