<%@ Control Inherits="UC_followerlist" %>
<asp:UpdatePanel ID="pnlfollower" runat="server">
    <ContentTemplate>
        <h3><asp:Literal ID="ltrFollowUpList" runat="server" Text="Follow Ups" /></h3>
        <asp:GridView ID="gMain" runat="server" AutoGenerateColumns="False" AllowPaging="True" AllowSorting="True" PageSize="10" Width="100%">
            <Columns>
                <asp:TemplateField HeaderText="Client">
                    <ItemTemplate><asp:Literal ID="ltrClient" runat="server" /></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Response" SortExpression="ResponseType">
                    <ItemTemplate><asp:Literal ID="ltrResponse" runat="server" /></ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField DataField="Description" HeaderText="Description" SortExpression="Description" />
                <asp:TemplateField HeaderText="Operator">
                    <ItemTemplate><asp:Literal ID="ltrOperator" runat="server" /></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Reminder" SortExpression="ReminderMe">
                    <ItemTemplate><asp:Literal ID="ltrReminder" runat="server" /></ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField DataField="CreatedDt" HeaderText="Created" SortExpression="CreatedDt" />
            </Columns>
        </asp:GridView>
    </ContentTemplate>
</asp:UpdatePanel>
