<%@ Page Inherits="ClientList" MasterPageFile="~/TeleMarket.master" %>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
    <asp:UpdatePanel ID="pnlClientList" runat="server">
        <ContentTemplate>
            <h3>Client List</h3>
            <asp:GridView ID="gMain" runat="server" AutoGenerateColumns="False" AllowPaging="True" AllowSorting="True" PageSize="10" Width="100%" DataKeyNames="ClientID">
                <Columns>
                    <asp:TemplateField>
                        <ItemTemplate><input type="checkbox" name="chkClient" value="<%# Eval("ClientID") %>" /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:BoundField DataField="FirstName" HeaderText="First Name" SortExpression="FirstName" />
                    <asp:BoundField DataField="LastName" HeaderText="Last Name" SortExpression="LastName" />
                    <asp:BoundField DataField="CompanyName" HeaderText="Company" SortExpression="CompanyName" />
                    <asp:BoundField DataField="Email" HeaderText="E-mail" SortExpression="Email" />
                    <asp:BoundField DataField="PhoneNo" HeaderText="Phone No" SortExpression="PhoneNo" />
                    <asp:TemplateField HeaderText="Operator">
                        <ItemTemplate><asp:Literal ID="ltrOperator" runat="server" /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:BoundField DataField="CreatedDt" HeaderText="Created" SortExpression="CreatedDt" />
                    <asp:TemplateField>
                        <ItemTemplate>
                            <asp:ImageButton ID="imgEdit" runat="server" ImageUrl="~/images/icon_edit.gif" AlternateText="Edit" CausesValidation="False" CommandName="EditItem" CommandArgument='<%# Eval("ClientID") %>' />
                            <asp:ImageButton ID="imgDelete" runat="server" ImageUrl="~/images/icon_delete.gif" AlternateText="Delete" CausesValidation="False" CommandName="DeleteItem" CommandArgument='<%# Eval("ClientID") %>' />
                        </ItemTemplate>
                    </asp:TemplateField>
                </Columns>
            </asp:GridView>
            <table>
                <tr>
                    <td>Operator</td>
                    <td>
                        <asp:DropDownList ID="ddlOperator" runat="server" />
                        <asp:RequiredFieldValidator ID="valReqOperator" runat="server" ControlToValidate="ddlOperator" InitialValue="0" ErrorMessage="Please select an operator." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqOperator" runat="server" TargetControlID="valReqOperator" />
                    </td>
                </tr>
                <tr>
                    <td>Call On (yyyy-MM-dd)</td>
                    <td><input type="text" name="ReminderDate" id="ReminderDate" /></td>
                </tr>
                <tr>
                    <td></td>
                    <td><asp:Button ID="btnSubmit" runat="server" Text="Assign" /></td>
                </tr>
            </table>
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
