<%@ Page Language="VB" AutoEventWireup="false" CodeFile="step2.aspx.vb" Inherits="upgrades_reencrypt7580_step2" ViewStateEncryptionMode="Always" %>
<%@ Register Assembly="Telerik.Web.UI" Namespace="Telerik.Web.UI" TagPrefix="telerik" %>
<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server">

    <link rel="shortcut icon" type="image/x-icon" href="~/images/favicon.ico" />
    <link rel="stylesheet" type="text/css" href="~/App_Themes/stylesheet-8000.css" />
<script type="text/javascript" src="/App_JScript/jquery-1.9.1.min.js"></script>
<script type="text/javascript" src="/App_JScript/cs_library-8000.min.js"></script>
    <title></title>

    <asp:Literal ID="litHead" runat="server"></asp:Literal>

    <telerik:RadCodeBlock ID="RadCodeBlock1" runat="server">

        <script type="text/javascript">

            var currentBuildNo = $('#<%= UpgradeBuildNo.ClientID %>').val();

            function OnClientResponseEnd(request, eventArgs) {
                var message = $('#<%= UpgradeProgress.ClientID %>');
                message.scrollTop(message.prop("scrollHeight"));
            }

            $(document).ready(function () {
                var progress = $('#<%= UpgradeProgress.ClientID %>');
                if ($('#<%= UpgradeValid.ClientID %>').val() == "OK") {

                    clearInterval(idleTimer);

                    progress.val("Step 2 - Upgrading the Database/Project from build " + $('#OldBuildNo').val() + " to build " + $('#UpgradeBuildNo').val() + "\n" +
                                                                   "****************************************************************\n\n ");

                    $('#StatusLabel').html("Restart the AppPool for Passwordstate if you get any errors when trying to login. Status: The current build number in the web.config file is: " + currentBuildNo);
                    $('#loadingImage1').hide();
                }
            })

        </script>
    </telerik:RadCodeBlock>

</head>
<body class="PageBackground">
<form id="form1" runat="server">
    <telerik:RadScriptManager ID="RadScriptManager1" runat="server" AsyncPostBackTimeout="3600"></telerik:RadScriptManager>
    <telerik:RadAjaxManager ID="RadAjaxManager1" runat="server" ApplyStyleSheetSkin="true" AsyncPostBackTimeout="3600">
        <AjaxSettings>
            <telerik:AjaxSetting AjaxControlID="BeginUpgradeButton">
                <UpdatedControls>
                    <telerik:AjaxUpdatedControl ControlID="StatusLabel" />
                    <telerik:AjaxUpdatedControl ControlID="UpgradeValid" />
                    <telerik:AjaxUpdatedControl ControlID="UpgradeBuildNo" />
                    <telerik:AjaxUpdatedControl ControlID="OldBuildNo" />
                </UpdatedControls>
            </telerik:AjaxSetting>
            <telerik:AjaxSetting AjaxControlID="UpgradeButton">
                <UpdatedControls>
                    <telerik:AjaxUpdatedControl ControlID="StatusLabel" />
                    <telerik:AjaxUpdatedControl ControlID="UpgradeValid" />
                    <telerik:AjaxUpdatedControl ControlID="UpgradeBuildNo" />
                    <telerik:AjaxUpdatedControl ControlID="OldBuildNo" />
                </UpdatedControls>
            </telerik:AjaxSetting>
        </AjaxSettings>
        <ClientEvents />
    </telerik:RadAjaxManager>

    <div style="text-align:center;">
        <div style="text-align:left; margin-left:auto; margin-right:auto; width:850px; margin-top:30px;">

            <img runat="server" id="PasswordstateLogo" src="/images/logos/passwordstate_logo.png" alt="Passwordstate Home Page" style="float: left; border-style: none; margin-left: -3px; padding-right: 10px;" />

            <div>
                <h2 style="width: 700px; padding-top: 5px;">
		            <asp:Image ID="Image2" runat="server" ImageUrl="~/images/black-upgrade-16.png" ImageAlign="Baseline" />
		            &nbsp;&nbsp; Upgrade Passwordstate - Step 2
	            </h2>
            </div>
            <div style="padding-left:50px; padding-top: 10px;">

                    <asp:label runat="server" ID="CurrentBuildLabel" Text="" Font-Bold="True" />
                        &nbsp;&nbsp;&nbsp;
                        New Build:&nbsp;<asp:label runat="server" ID="ProposedBuildLabel" Text="" Font-Bold="True" />
                    <br /><br />

                    <div ID="SchemaNotificationDiv" runat="server" visible="False" style="color: red;">
                        It appears that the new release requires a Passwordstate database upgrade ...<br /><br />
                        This will mean Passwordstate will be offline for a few minutes while this upgrade is being performed, and users will not be able to access their passwords until the practice is complete.  Applications that make use of the Passwordstate API will also stop working.<br /><br />
                        This upgrade <b>WILL NOT</b> automatically backup your Passwordstate database, so it is highly recommended that <a target="_blank" href="backup_database.aspx">you do this first</a> before performing this upgrade, so you can restore your passwords if needed.<br /><br />
                    </div>
            
                    <div ID="UpgradeDiv" runat="server">
                                            
                        <telerik:RadTabStrip 
                            
                            ID="RadTabStrip1" 
                            runat="server" 
                            Orientation="HorizontalTop" 
                            SelectedIndex="0"
                            MultiPageID="RadMultiPage1" 
                            ApplyStyleSheetSkin="true" 
                            Skin="Metro" 
                            CausesValidation="False"
                            Width="822px">
                            <Tabs>
                                <telerik:RadTab Text="Step 2 - Upgrade the Database" />
                            </Tabs>
                        </telerik:RadTabStrip>
                         <!-- no spaces between the tabstrip and multipage, in order to remove unnecessary whitespace -->
                        <telerik:RadMultiPage 

                                ID="RadMultiPage1" 
                                runat="server" 
                                SelectedIndex="0"
                                ApplyStyleSheetSkin="true" 
                                Width="820px" Height="380px" 
                                CssClass="multiPage">
               
                            <!-- Beginning of Perform Upgrade Tab -->
                            <telerik:RadPageView 
                                BackColor="White" ID="UpgradePage" 
                                runat="server" 
                                Selected="True" style="z-index: 100;" 
                                ApplyStyleSheetSkin="true">
                                <div>
                                    <asp:TextBox 
                                        ID="UpgradeProgress" 
                                        runat="server" 
                                        ApplyStyleSheetSkin="true" 
                                        Width="755px" 
                                        Height="290px" 
                                        TextMode="MultiLine" 
                                        Rows="14"
                                        ValidateRequestMode="Disabled"
                                        style="line-height: 20px;">
                                    </asp:TextBox>
                            </div>
                            </telerik:RadPageView>
                            <!-- End of Perform Upgrade Tab -->

                        </telerik:RadMultiPage>
                        <table cellpadding="0" cellspacing="0" border="0" style="width: 823px; padding-top: 8px;">
                            <tr>
                                 <td>
                                    <asp:Label 
                                        ID="StatusLabel" 
                                        runat="server" 
                                        Text="Status:&nbsp;" 
                                        ApplyStyleSheetSkin="true" 
                                        style="float: left;"
                                        /><asp:Image 
                                        ID="loadingImage1" 
                                        runat="server" 
                                        ImageUrl="~/images/loading.gif" 
                                        ApplyStyleSheetSkin="true" 
                                        CssClass="" 
                                        style="display: none; padding-left: 10px; padding-top: 4px;" />
                                </td>
                                <td align="right">
                                    <asp:LinkButton 
                                        ID="BeginUpgradeButton" 
                                        runat="server" 
                                        ApplyStyleSheetSkin="true" 
                                        CssClass ="stLink2" 
                                        OnClientClick="StartUpgrade(); return false;">Start Upgrade</asp:LinkButton>
                                </td>
                            </tr>
                        </table>

                    </div>
                    <br /><br /><br />
                </div>
            </div>
        </div>
    </div>
    <asp:LinkButton
        ID="UpgradeButton"
        runat="server"
        ApplyStyleSheetSkin="true"
        Style="display: none;"></asp:LinkButton>
    <asp:TextBox 
        ID="UpgradeValid" 
        runat="server" 
        ApplyStyleSheetSkin="true" 
        Text="OK" 
        style="display: none;">
    </asp:TextBox>
    <asp:TextBox 
        ID="UpgradeBuildNo" 
        runat="server" 
        ApplyStyleSheetSkin="true" 
        Text="" 
        style="display: none;">
    </asp:TextBox>
    <asp:TextBox 
        ID="OldBuildNo" 
        runat="server" 
        ApplyStyleSheetSkin="true" 
        Text="" 
        style="display: none;">
    </asp:TextBox>
    <div ID="PopUpMessage" runat="server" class="popupmessage"></div> <!-- This is needed here, because the top.PopUpMessage() is not available from this screen  -->
    
</form>            
</body>
</html>
