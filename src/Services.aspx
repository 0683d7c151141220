<%@ Page Inherits="Services" MasterPageFile="~/TeleMarket.master" %>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
    <asp:UpdatePanel ID="pnlServices" runat="server">
        <ContentTemplate>
            <h3>Services</h3>
            <asp:Literal ID="ltrService" runat="server" />
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
