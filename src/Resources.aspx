<%@ Page Inherits="Resources" MasterPageFile="~/TeleMarket.master" %>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
    <asp:UpdatePanel ID="pnlResources" runat="server">
        <ContentTemplate>
            <h3>Resources</h3>
            <asp:TextBox ID="txtSearch" runat="server" MaxLength="100" />
            <asp:Button ID="btnSearch" runat="server" Text="Search" />
            <table width="100%">
                <tr>
                    <td valign="top" width="10%">
                        <asp:TreeView ID="treeMain" runat="server" OnSelectedNodeChanged="treeMain_SelectedNodeChanged" />
                    </td>
                    <td valign="top">
                        <asp:GridView ID="gMain" runat="server" AutoGenerateColumns="false" DataKeyNames="ResourceID" AllowPaging="true" AllowSorting="true" PageSize="20" Width="100%" EmptyDataText="No resources.">
                            <Columns>
                                <asp:BoundField DataField="ResourceName" HeaderText="Name" SortExpression="ResourceName" ReadOnly="true" />
                                <asp:TemplateField HeaderText="Value" SortExpression="ResourceValue">
                                    <ItemTemplate><%# Eval("ResourceValue") %></ItemTemplate>
                                    <EditItemTemplate><asp:TextBox ID="txtResourceValue" runat="server" Text='<%# Bind("ResourceValue") %>' Columns="60" /></EditItemTemplate>
                                </asp:TemplateField>
                                <asp:CommandField ShowEditButton="true" />
                            </Columns>
                        </asp:GridView>
                    </td>
                </tr>
            </table>
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
