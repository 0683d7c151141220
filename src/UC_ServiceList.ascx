<%@ Control Inherits="UC_ServiceList" %>
<asp:UpdatePanel ID="pnlServiceList" runat="server">
    <ContentTemplate>
        <asp:Literal ID="ltrService" runat="server" />
    </ContentTemplate>
</asp:UpdatePanel>
