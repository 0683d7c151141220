<%@ Page Inherits="Users" MasterPageFile="~/TeleMarket.master" %>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
    <asp:UpdatePanel ID="pnlUserList" runat="server">
        <ContentTemplate>
            <h3>Operators</h3>
            <table>
                <tr>
                    <td>E-mail</td>
                    <td>
                        <asp:TextBox ID="txtEmail" runat="server" MaxLength="100" />
                        <asp:RequiredFieldValidator ID="valReqEmail" runat="server" ControlToValidate="txtEmail" ErrorMessage="Please enter the e-mail." Display="Dynamic" ValidationGroup="User">*</asp:RequiredFieldValidator>
                        <asp:RegularExpressionValidator ID="RegEmail" runat="server" ControlToValidate="txtEmail" ErrorMessage="Please enter a valid e-mail." Display="Dynamic" ValidationGroup="User" ValidationExpression="\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*">*</asp:RegularExpressionValidator>
                        <asp:CustomValidator ID="CustEMail" runat="server" ControlToValidate="txtEmail" OnServerValidate="ValidateEmail" ErrorMessage="This e-mail exists already." Display="Dynamic" ValidationGroup="User">This e-mail exists already.</asp:CustomValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqEmail" runat="server" TargetControlID="valReqEmail" />
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_RegEmail" runat="server" TargetControlID="RegEmail" />
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_CustEMail" runat="server" TargetControlID="CustEMail" />
                    </td>
                </tr>
                <tr>
                    <td>Password</td>
                    <td>
                        <asp:TextBox ID="txtPassword" runat="server" TextMode="Password" MaxLength="50" />
                        <asp:RequiredFieldValidator ID="valReqPassword" runat="server" ControlToValidate="txtPassword" ErrorMessage="Please enter the password." Display="Dynamic" ValidationGroup="User">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqPassword" runat="server" TargetControlID="valReqPassword" />
                    </td>
                </tr>
                <tr>
                    <td>Confirm Password</td>
                    <td>
                        <asp:TextBox ID="txtConfPass" runat="server" TextMode="Password" MaxLength="50" />
                        <asp:RequiredFieldValidator ID="valReqConfPass" runat="server" ControlToValidate="txtConfPass" ErrorMessage="Please confirm the password." Display="Dynamic" ValidationGroup="User">*</asp:RequiredFieldValidator>
                        <asp:CompareValidator ID="PwdCompare" runat="server" ControlToValidate="txtConfPass" ControlToCompare="txtPassword" ErrorMessage="The passwords do not match." Display="Dynamic" ValidationGroup="User">The passwords do not match.</asp:CompareValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqConfPass" runat="server" TargetControlID="valReqConfPass" />
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_PwdCompare" runat="server" TargetControlID="PwdCompare" />
                    </td>
                </tr>
                <tr>
                    <td>Role</td>
                    <td>
                        <asp:DropDownList ID="ddlRole" runat="server" />
                        <asp:RequiredFieldValidator ID="reqRole" runat="server" ControlToValidate="ddlRole" InitialValue="0" ErrorMessage="Please choose a role." Display="Dynamic" ValidationGroup="User">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_reqRole" runat="server" TargetControlID="reqRole" />
                    </td>
                </tr>
                <tr>
                    <td></td>
                    <td>
                        <asp:Button ID="btnCreate" runat="server" Text="Create" ValidationGroup="User" />
                        <asp:Button ID="btnCancel" runat="server" Text="Cancel" CausesValidation="False" />
                    </td>
                </tr>
            </table>
            <asp:GridView ID="gMain" runat="server" AutoGenerateColumns="False" AllowPaging="True" AllowSorting="True" PageSize="10" DataKeyNames="UserID" EmptyDataText="No other operators.">
                <Columns>
                    <asp:BoundField DataField="Email" HeaderText="E-mail" SortExpression="US.Email" />
                    <asp:BoundField DataField="RoleName" HeaderText="Role" SortExpression="ROLES.RoleName" />
                    <asp:BoundField DataField="CreatedDt" HeaderText="Created" SortExpression="US.CreatedDt" />
                    <asp:TemplateField>
                        <ItemTemplate>
                            <asp:ImageButton ID="imgProfile" runat="server" ImageUrl="~/images/icon_profile.gif" AlternateText="Profile" CausesValidation="False" />
                            <asp:ImageButton ID="imgDelete" runat="server" ImageUrl="~/images/icon_delete.gif" AlternateText="Delete" CommandName="DeleteItem" CommandArgument='<%# Eval("UserID") %>' CausesValidation="False" />
                        </ItemTemplate>
                    </asp:TemplateField>
                </Columns>
            </asp:GridView>
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
