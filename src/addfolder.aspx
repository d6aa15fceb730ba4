<%@ Page Language="vb" AutoEventWireup="false" ValidateRequest="false" CodeBehind="addfolder.aspx.vb" Inherits="hosts_addfolder" %>
<%@ Register Assembly="Telerik.Web.UI" Namespace="Telerik.Web.UI" TagPrefix="telerik" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <title>Add Host Folder</title>
    <asp:Literal ID="litHead" runat="server" />
    <telerik:RadCodeBlock ID="RadCodeBlock1" runat="server">
        <script type="text/javascript">
            function FolderSaved(hostId, close) {
                if (close == 'True') window.close();
                else window.location.href = window.location.href;
            }
        </script>
    </telerik:RadCodeBlock>
</head>
<body>
<form id="form1" runat="server">
    <telerik:RadScriptManager ID="RadScriptManager1" runat="server" />
    <telerik:RadAjaxManager ID="RadAjaxManager1" runat="server" />
    <telerik:RadAjaxPanel ID="MainPanel" runat="server">
        <h3><asp:Image ID="Image2" runat="server" AlternateText="" /> Add Host Folder</h3>
        <telerik:RadTabStrip ID="RadTabStrip1" runat="server" MultiPageID="RadMultiPage1">
            <Tabs>
                <telerik:RadTab Text="Folder Details" />
                <telerik:RadTab Text="Guide" />
            </Tabs>
        </telerik:RadTabStrip>
        <telerik:RadMultiPage ID="RadMultiPage1" runat="server" SelectedIndex="0">
            <telerik:RadPageView ID="FolderDetailsPage" runat="server">
                <p><asp:Label ID="Label12" runat="server" Text="Site Location" AssociatedControlID="Sites" />
                    <telerik:RadComboBox ID="Sites" runat="server" /></p>
                <p><asp:Label ID="Label1" runat="server" Text="Folder Name *" AssociatedControlID="FolderName" />
                    <asp:TextBox ID="FolderName" runat="server" /></p>
                <p><asp:Label ID="Label3" runat="server" Text="Description" AssociatedControlID="Description" />
                    <asp:TextBox ID="Description" runat="server" TextMode="MultiLine" /></p>
                <p><asp:Label ID="Label5" runat="server" Text="Permissions" />
                    <asp:CheckBox ID="PropagatePermissions" runat="server" Text="Propagate Permissions" /></p>
                <p><asp:CheckBox ID="HostsFilter" runat="server" Text="Add the hosts that match this filter" AutoPostBack="true" /></p>
                <p>Host Name <asp:TextBox ID="HostNameMatch" runat="server" /> Tag <asp:TextBox ID="TagMatch" runat="server" /></p>
                <p>Host Type <telerik:RadComboBox ID="HostTypes" runat="server" AutoPostBack="true" /></p>
                <p>Operating Systems <telerik:RadComboBox ID="OperatingSystems" runat="server" CheckBoxes="true" /></p>
                <p>Database Server Types
                    <telerik:RadComboBox ID="DatabaseServerType" runat="server" CheckBoxes="true">
                        <Items>
                            <telerik:RadComboBoxItem Text="Microsoft SQL Server" Value="Microsoft SQL Server" />
                            <telerik:RadComboBoxItem Text="MySQL" Value="MySQL" />
                            <telerik:RadComboBoxItem Text="Oracle" Value="Oracle" />
                            <telerik:RadComboBoxItem Text="PostgreSQL" Value="PostgreSQL" />
                        </Items>
                    </telerik:RadComboBox></p>
            </telerik:RadPageView>
            <telerik:RadPageView ID="GuidePage" runat="server">
                <telerik:RadEditor ID="RadEditor1" runat="server" Width="600" Height="300" />
            </telerik:RadPageView>
        </telerik:RadMultiPage>
        <p>
            <asp:LinkButton ID="SaveButton" runat="server" Text="Save" CssClass="stLink2" />
            <asp:LinkButton ID="SaveAddButton" runat="server" Text="Save &amp; Add" CssClass="stLink2" />
            <asp:LinkButton ID="CancelButton" runat="server" Text="Cancel" CssClass="stLink2" CausesValidation="false" OnClientClick="window.close(); return false;" />
        </p>
        <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="FolderName" ErrorMessage="Please enter a Folder Name." Display="None" />
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
    </telerik:RadAjaxPanel>
</form>
</body>
</html>
