<%@ Page Inherits="Role" MasterPageFile="~/TeleMarket.master" %>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
    <asp:UpdatePanel ID="pnlRole" runat="server">
        <ContentTemplate>
            <h3>Roles</h3>
            <table>
                <tr>
                    <td>Role Name</td>
                    <td>
                        <asp:TextBox ID="txtRoleName" runat="server" MaxLength="50" />
                        <asp:RequiredFieldValidator ID="valReqRoleName" runat="server" ControlToValidate="txtRoleName" ErrorMessage="Please enter the role name." Display="Dynamic" ValidationGroup="Role">*</asp:RequiredFieldValidator>
                        <asp:CustomValidator ID="CustRole" runat="server" ControlToValidate="txtRoleName" OnServerValidate="ValidateRoleName" ErrorMessage="This role name exists already." Display="Dynamic" ValidationGroup="Role">This role name exists already.</asp:CustomValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqRoleName" runat="server" TargetControlID="valReqRoleName" />
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_CustRole" runat="server" TargetControlID="CustRole" />
                    </td>
                </tr>
                <tr>
                    <td>Description</td>
                    <td><textarea id="txtDescription" runat="server" rows="4" cols="40"></textarea></td>
                </tr>
                <tr>
                    <td></td>
                    <td>
                        <asp:Button ID="btnSave" runat="server" Text="Save" ValidationGroup="Role" />
                        <asp:Button ID="btnCancel" runat="server" Text="Cancel" CausesValidation="False" />
                    </td>
                </tr>
            </table>
            <asp:GridView ID="gMain" runat="server" AutoGenerateColumns="False" AllowPaging="True" AllowSorting="True" PageSize="10" DataKeyNames="RoleID" EmptyDataText="No roles.">
                <Columns>
                    <asp:BoundField DataField="RoleName" HeaderText="Role Name" SortExpression="RoleName" />
                    <asp:BoundField DataField="Description" HeaderText="Description" SortExpression="Description" />
                    <asp:BoundField DataField="CreatedDt" HeaderText="Created" SortExpression="CreatedDt" />
                    <asp:TemplateField>
                        <ItemTemplate>
                            <asp:ImageButton ID="imgEdit" runat="server" ImageUrl="~/images/icon_edit.gif" AlternateText="Edit" CommandName="EditItem" CommandArgument='<%# Eval("RoleID") %>' CausesValidation="False" />
                            <asp:ImageButton ID="imgDelete" runat="server" ImageUrl="~/images/icon_delete.gif" AlternateText="Delete" CommandName="DeleteItem" CommandArgument='<%# Eval("RoleID") %>' CausesValidation="False" />
                        </ItemTemplate>
                    </asp:TemplateField>
                </Columns>
            </asp:GridView>
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
