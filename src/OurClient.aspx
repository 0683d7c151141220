<%@ Page Inherits="OurClient" MasterPageFile="~/TeleMarket.master" %>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
    <asp:UpdatePanel ID="pnlServices" runat="server">
        <ContentTemplate>
            <h3>Our Clients</h3>
            <asp:Literal ID="ltrOurClient" runat="server" />
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
