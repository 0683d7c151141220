<%@ Page Inherits="AboutUs" MasterPageFile="~/TeleMarket.master" %>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
    <asp:UpdatePanel ID="pnlAboutUs" runat="server">
        <ContentTemplate>
            <asp:Literal ID="ltrDescription" runat="server" />
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
