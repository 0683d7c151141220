<%@ Control Inherits="UC_Reminder" %>
<asp:UpdatePanel ID="pnlReminderDetails" runat="server">
    <ContentTemplate>
        <ec:EventCalendar ID="Scheduler" runat="server" Width="100%" />
    </ContentTemplate>
</asp:UpdatePanel>
