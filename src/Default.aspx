<%@ Page Inherits="_Default" MasterPageFile="~/TeleMarket.master" %>
<%@ Register TagPrefix="uc" TagName="OurClient" Src="~/UC_OurClient.ascx" %>
<%@ Register TagPrefix="uc" TagName="News" Src="~/uc_News.ascx" %>
<%@ Register TagPrefix="uc" TagName="ServiceList" Src="~/UC_ServiceList.ascx" %>
<%@ Register TagPrefix="uc" TagName="Subscription" Src="~/uc_Subscription.ascx" %>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
    <asp:UpdatePanel ID="pnlDefault" runat="server">
        <ContentTemplate>
            <table width="100%">
                <tr>
                    <td valign="top" width="70%">
                        <asp:Literal ID="ltrDescription" runat="server" />
                    </td>
                    <td valign="top">
                        <h3>Our Clients</h3>
                        <uc:OurClient ID="ucClient" runat="server" />
                        <h3>Services</h3>
                        <uc:ServiceList ID="ucService" runat="server" />
                        <uc:News ID="ucNews" runat="server" />
                        <h3>Newsletter</h3>
                        <uc:Subscription ID="ucSubscription" runat="server" />
                    </td>
                </tr>
            </table>
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
