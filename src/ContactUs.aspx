<%@ Page Inherits="ContactUs" MasterPageFile="~/TeleMarket.master" %>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
    <asp:UpdatePanel ID="pnlAboutUs" runat="server">
        <ContentTemplate>
            <asp:Literal ID="ltrDescription" runat="server" />
            <table>
                <tr>
                    <td>Name</td>
                    <td>
                        <asp:TextBox ID="txtName" runat="server" MaxLength="100" />
                        <asp:RequiredFieldValidator ID="valReqName" runat="server" ControlToValidate="txtName" ErrorMessage="Please enter your name." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <asp:RegularExpressionValidator ID="RegName" runat="server" ControlToValidate="txtName" ErrorMessage="Please enter a valid name (letters only)." Display="Dynamic" ValidationExpression="[A-Za-z][A-Za-z .'-]*">*</asp:RegularExpressionValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqName" runat="server" TargetControlID="valReqName" />
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_RegName" runat="server" TargetControlID="RegName" />
                    </td>
                </tr>
                <tr>
                    <td>Phone No</td>
                    <td>
                        <asp:TextBox ID="txtPhoneNo" runat="server" MaxLength="50" />
                        <asp:RequiredFieldValidator ID="valReqPhoneNo" runat="server" ControlToValidate="txtPhoneNo" ErrorMessage="Please enter your phone number." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqPhoneNo" runat="server" TargetControlID="valReqPhoneNo" />
                    </td>
                </tr>
                <tr>
                    <td>E-mail</td>
                    <td>
                        <asp:TextBox ID="txtEmail" runat="server" MaxLength="100" />
                        <asp:RequiredFieldValidator ID="valReqEmail" runat="server" ControlToValidate="txtEmail" ErrorMessage="Please enter your e-mail." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <asp:RegularExpressionValidator ID="RegEmail" runat="server" ControlToValidate="txtEmail" ErrorMessage="Please enter a valid e-mail." Display="Dynamic" ValidationExpression="\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*">*</asp:RegularExpressionValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqEmail" runat="server" TargetControlID="valReqEmail" />
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_RegEmail" runat="server" TargetControlID="RegEmail" />
                    </td>
                </tr>
                <tr>
                    <td>Subject</td>
                    <td>
                        <asp:TextBox ID="txtSubject" runat="server" MaxLength="200" />
                        <asp:RequiredFieldValidator ID="valReqSubject" runat="server" ControlToValidate="txtSubject" ErrorMessage="Please enter a subject." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqSubject" runat="server" TargetControlID="valReqSubject" />
                    </td>
                </tr>
                <tr>
                    <td>Message</td>
                    <td><textarea id="txtMsg" runat="server" rows="6" cols="50"></textarea></td>
                </tr>
                <tr>
                    <td></td>
                    <td><asp:Button ID="btnSubmit" runat="server" Text="Submit" /></td>
                </tr>
            </table>
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
