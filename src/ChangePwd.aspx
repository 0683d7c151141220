<%@ Page Inherits="ChangePwd" MasterPageFile="~/TeleMarket.master" %>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
    <asp:UpdatePanel ID="pnlChangePwd" runat="server">
        <ContentTemplate>
            <h3>Change Password</h3>
            <p><asp:Literal ID="ltrDemo" runat="server" /></p>
            <table>
                <tr>
                    <td>Old Password</td>
                    <td>
                        <asp:TextBox ID="txtOldPass" runat="server" TextMode="Password" MaxLength="50" />
                        <asp:RequiredFieldValidator ID="reqdoldpass" runat="server" ControlToValidate="txtOldPass" ErrorMessage="Please enter your old password." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_OldPassword" runat="server" TargetControlID="reqdoldpass" />
                    </td>
                </tr>
                <tr>
                    <td>New Password</td>
                    <td>
                        <asp:TextBox ID="txtNewPass" runat="server" TextMode="Password" MaxLength="50" />
                        <asp:RequiredFieldValidator ID="reqdnewpass" runat="server" ControlToValidate="txtNewPass" ErrorMessage="Please enter a new password." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_NewPassword" runat="server" TargetControlID="reqdnewpass" />
                    </td>
                </tr>
                <tr>
                    <td>Confirm Password</td>
                    <td>
                        <asp:TextBox ID="txtConfirmPass" runat="server" TextMode="Password" MaxLength="50" />
                        <asp:RequiredFieldValidator ID="reqdconfirmpass" runat="server" ControlToValidate="txtConfirmPass" ErrorMessage="Please confirm the new password." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <asp:CompareValidator ID="cmpPwd" runat="server" ControlToValidate="txtConfirmPass" ControlToCompare="txtNewPass" ErrorMessage="The passwords do not match." Display="Dynamic">*</asp:CompareValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_ConfirmPassword" runat="server" TargetControlID="reqdconfirmpass" />
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_ComparePassword" runat="server" TargetControlID="cmpPwd" />
                    </td>
                </tr>
                <tr>
                    <td></td>
                    <td>
                        <asp:Button ID="btnSave" runat="server" Text="Save" />
                        <asp:Button ID="btnCancel" runat="server" Text="Cancel" CausesValidation="False" />
                    </td>
                </tr>
            </table>
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
