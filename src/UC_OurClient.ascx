<%@ Control Inherits="UC_OurClient" %>
<asp:UpdatePanel ID="pnlOurClient" runat="server">
    <ContentTemplate>
        <asp:Literal ID="ltrOurClient" runat="server" />
    </ContentTemplate>
</asp:UpdatePanel>
