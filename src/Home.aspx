<%@ Page Inherits="Home" MasterPageFile="~/TeleMarket.master" %>
<%@ Register TagPrefix="uc" TagName="FollowUp" Src="~/uc_folowuplist.ascx" %>
<%@ Register TagPrefix="uc" TagName="Appointment" Src="~/UC_AppointmentList.ascx" %>
<%@ Register TagPrefix="uc" TagName="ToDoList" Src="~/UC_ToDoList.ascx" %>
<%@ Register TagPrefix="uc" TagName="Holiday" Src="~/UC_HolidayCalendar.ascx" %>
<%@ Register TagPrefix="uc" TagName="Reminder" Src="~/UC_Reminder.ascx" %>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
    <asp:UpdatePanel ID="pnlHome" runat="server">
        <ContentTemplate>
            <table width="100%">
                <tr>
                    <td valign="top" width="65%">
                        <h3>To Do List</h3>
                        <uc:ToDoList ID="ucToDoList" runat="server" />
                        <uc:FollowUp ID="ucFollowUp" runat="server" />
                        <uc:Appointment ID="ucAppointment" runat="server" />
                    </td>
                    <td valign="top">
                        <h3>Holidays</h3>
                        <uc:Holiday ID="ucHoliday" runat="server" />
                        <h3>Reminders</h3>
                        <uc:Reminder ID="ucReminder" runat="server" />
                    </td>
                </tr>
            </table>
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
