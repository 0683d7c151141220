<%@ Control Inherits="UC_AppointmentList" %>
<asp:UpdatePanel ID="pnlAppointmentList" runat="server">
    <ContentTemplate>
        <h3><asp:Literal ID="ltrAppointmentList" runat="server" Text="Appointments" /></h3>
        <asp:GridView ID="gMain" runat="server" AutoGenerateColumns="False" AllowPaging="True" AllowSorting="True" PageSize="10" Width="100%">
            <Columns>
                <asp:TemplateField HeaderText="Client">
                    <ItemTemplate><asp:Literal ID="ltrClient" runat="server" /></ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField DataField="Subject" HeaderText="Subject" SortExpression="Subject" />
                <asp:TemplateField HeaderText="Date" SortExpression="AppDate">
                    <ItemTemplate><asp:Literal ID="ltrAppDate" runat="server" /></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Operator">
                    <ItemTemplate><asp:Literal ID="ltrOperator" runat="server" /></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Status" SortExpression="AppConform">
                    <ItemTemplate><asp:Literal ID="ltrStatus" runat="server" /></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Created By">
                    <ItemTemplate><asp:Literal ID="ltrCreatedBy" runat="server" /></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField>
                    <ItemTemplate>
                        <asp:ImageButton ID="imgAccept" runat="server" ImageUrl="~/images/icon_accept.gif" AlternateText="Accept" CommandName="AcceptItem" CommandArgument='<%# Eval("AppointmentID") %>' />
                        <asp:ImageButton ID="imgDecline" runat="server" ImageUrl="~/images/icon_decline.gif" AlternateText="Decline" CommandName="DeclineItem" CommandArgument='<%# Eval("AppointmentID") %>' />
                    </ItemTemplate>
                </asp:TemplateField>
            </Columns>
        </asp:GridView>
    </ContentTemplate>
</asp:UpdatePanel>
