<%@ Control Inherits="UC_SubsriptionNewsletter" %>
<asp:UpdatePanel ID="pnlSubscription" runat="server">
    <ContentTemplate>
        <asp:TextBox ID="txtSubscription" runat="server" MaxLength="100" />
        <asp:RequiredFieldValidator ID="valReqSubscription" runat="server" ControlToValidate="txtSubscription" ErrorMessage="Please enter your e-mail." Display="Dynamic" ValidationGroup="Subscription">*</asp:RequiredFieldValidator>
        <asp:RegularExpressionValidator ID="RegEmail" runat="server" ControlToValidate="txtSubscription" ErrorMessage="Please enter a valid e-mail." Display="Dynamic" ValidationGroup="Subscription" ValidationExpression="\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*">*</asp:RegularExpressionValidator>
        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqSubscription" runat="server" TargetControlID="valReqSubscription" />
        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_RegEmail" runat="server" TargetControlID="RegEmail" />
        <br />
        <asp:CheckBox ID="chkUnRegister" runat="server" Text="Un-register" />
        <asp:Button ID="btnSubscribe" runat="server" Text="Subscribe" ValidationGroup="Subscription" />
    </ContentTemplate>
</asp:UpdatePanel>
