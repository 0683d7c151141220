<%@ Control Inherits="UC_ToDoList" %>
<asp:UpdatePanel ID="pnlToDoList" runat="server">
    <ContentTemplate>
        <asp:GridView ID="gMain" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10" Width="100%" EmptyDataText="Nothing to do.">
            <Columns>
                <asp:BoundField DataField="FirstName" HeaderText="First Name" />
                <asp:BoundField DataField="LastName" HeaderText="Last Name" />
                <asp:BoundField DataField="PhoneNo" HeaderText="Phone No" />
                <asp:TemplateField HeaderText="Call On">
                    <ItemTemplate><asp:Literal ID="ltrCallOn" runat="server" /></ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField DataField="AssignDate" HeaderText="Assigned" />
                <asp:TemplateField>
                    <ItemTemplate><a href="FollowClient.aspx?lid=<%# Eval("LogID") %>&amp;cid=<%# Eval("ClientID") %>">Follow Up</a></ItemTemplate>
                </asp:TemplateField>
            </Columns>
        </asp:GridView>
    </ContentTemplate>
</asp:UpdatePanel>
