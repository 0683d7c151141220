<%@ Page Inherits="Reminder" MasterPageFile="~/TeleMarket.master" %>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
    <asp:UpdatePanel ID="pnlReminder" runat="server">
        <ContentTemplate>
            <h3>Reminders</h3>
            <table>
                <tr>
                    <td>Name</td>
                    <td>
                        <asp:TextBox ID="txtName" runat="server" MaxLength="100" />
                        <asp:RequiredFieldValidator ID="valReqName" runat="server" ControlToValidate="txtName" ErrorMessage="Please enter the reminder name." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqName" runat="server" TargetControlID="valReqName" />
                    </td>
                </tr>
                <tr>
                    <td>Date (yyyy-MM-dd)</td>
                    <td><input type="text" name="ReminderDate" id="ReminderDate" /></td>
                </tr>
                <tr>
                    <td>Description</td>
                    <td><textarea id="txtDescription" runat="server" rows="4" cols="50"></textarea></td>
                </tr>
                <tr>
                    <td></td>
                    <td>
                        <asp:Button ID="btnSubmit" runat="server" Text="Save" />
                        <asp:Button ID="btnCancel" runat="server" Text="Cancel" CausesValidation="false" />
                    </td>
                </tr>
            </table>
            <asp:GridView ID="gMain" runat="server" AutoGenerateColumns="false" AllowPaging="true" AllowSorting="true" PageSize="10" Width="100%" EmptyDataText="No reminders.">
                <Columns>
                    <asp:BoundField DataField="Name" HeaderText="Name" SortExpression="Name" />
                    <asp:BoundField DataField="ReminderDate" HeaderText="Date" SortExpression="ReminderDate" />
                    <asp:BoundField DataField="Description" HeaderText="Description" SortExpression="Description" />
                    <asp:TemplateField HeaderText="Edit">
                        <ItemTemplate><asp:ImageButton ID="imgEdit" runat="server" ImageUrl="~/images/icon_edit.gif" AlternateText="Edit" CausesValidation="false" CommandName="EditItem" CommandArgument='<%# Eval("ReminderID") %>' /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Delete">
                        <ItemTemplate><asp:ImageButton ID="imgDelete" runat="server" ImageUrl="~/images/icon_delete.gif" AlternateText="Delete" CausesValidation="false" CommandName="DeleteItem" CommandArgument='<%# Eval("ReminderID") %>' OnClientClick="return confirm('Confirm Delete?');" /></ItemTemplate>
                    </asp:TemplateField>
                </Columns>
            </asp:GridView>
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
