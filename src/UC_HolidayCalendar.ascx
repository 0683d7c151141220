<%@ Control Inherits="UC_HolidayCalendar" %>
<asp:UpdatePanel ID="pnlCalendar" runat="server">
    <ContentTemplate>
        <ec:EventCalendar ID="Scheduler" runat="server" Width="100%" />
    </ContentTemplate>
</asp:UpdatePanel>
