<%@ Page Inherits="SignUp" MasterPageFile="~/TeleMarket.master" %>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
    <%-- Mono's FormsAuthentication sends a signed-in user to the first index page, not to defaultUrl;
         it reads ReturnUrl from the form as well, so the form names defaultUrl. --%>
    <input type="hidden" name="ReturnUrl" value="Home.aspx" />
    <table width="100%">
        <tr>
            <td valign="top" width="50%">
                <h3>Sign In</h3>
                <table>
                    <tr>
                        <td>E-mail</td>
                        <td>
                            <asp:TextBox ID="txtUserName" runat="server" MaxLength="100" />
                            <asp:RequiredFieldValidator ID="valReqUserName" runat="server" ControlToValidate="txtUserName" ErrorMessage="Please enter your e-mail." Display="Dynamic" ValidationGroup="SignUp">*</asp:RequiredFieldValidator>
                            <asp:RegularExpressionValidator ID="RegLoginEmail" runat="server" ControlToValidate="txtUserName" ErrorMessage="Please enter a valid e-mail." Display="Dynamic" ValidationGroup="SignUp" ValidationExpression="\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*">*</asp:RegularExpressionValidator>
                            <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqUserName" runat="server" TargetControlID="valReqUserName" />
                            <ajaxToolkit:ValidatorCalloutExtender ID="Ext_RegLoginEmail" runat="server" TargetControlID="RegLoginEmail" />
                        </td>
                    </tr>
                    <tr>
                        <td>Password</td>
                        <td>
                            <asp:TextBox ID="txtPassword" runat="server" TextMode="Password" MaxLength="50" />
                            <asp:RequiredFieldValidator ID="valReqPwd" runat="server" ControlToValidate="txtPassword" ErrorMessage="Please enter your password." Display="Dynamic" ValidationGroup="SignUp">*</asp:RequiredFieldValidator>
                            <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqPwd" runat="server" TargetControlID="valReqPwd" />
                        </td>
                    </tr>
                    <tr>
                        <td></td>
                        <td><asp:Button ID="btnSignUp" runat="server" Text="Sign In" ValidationGroup="SignUp" /></td>
                    </tr>
                </table>
            </td>
            <td valign="top">
                <h3>Forgot Password</h3>
                <table>
                    <tr>
                        <td>E-mail</td>
                        <td>
                            <asp:TextBox ID="txtForgotEMail" runat="server" MaxLength="100" />
                            <asp:RequiredFieldValidator ID="valReqForgotEmail" runat="server" ControlToValidate="txtForgotEMail" ErrorMessage="Please enter your e-mail." Display="Dynamic" ValidationGroup="Forgot">*</asp:RequiredFieldValidator>
                            <asp:RegularExpressionValidator ID="RegExForgotMail" runat="server" ControlToValidate="txtForgotEMail" ErrorMessage="Please enter a valid e-mail." Display="Dynamic" ValidationGroup="Forgot" ValidationExpression="\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*">*</asp:RegularExpressionValidator>
                            <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqForgotEmail" runat="server" TargetControlID="valReqForgotEmail" />
                            <ajaxToolkit:ValidatorCalloutExtender ID="Ext_RegExForgotMail" runat="server" TargetControlID="RegExForgotMail" />
                        </td>
                    </tr>
                    <tr>
                        <td></td>
                        <td><asp:Button ID="btnForgotPwd" runat="server" Text="Send Password" ValidationGroup="Forgot" /></td>
                    </tr>
                </table>
            </td>
        </tr>
    </table>
</asp:Content>
