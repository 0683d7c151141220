<%@ Page Inherits="Enquiry" MasterPageFile="~/TeleMarket.master" %>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
    <asp:UpdatePanel ID="pnlEnquiry" runat="server">
        <ContentTemplate>
            <h3>Product Enquiry</h3>
            <table>
                <tr>
                    <td>First Name</td>
                    <td>
                        <asp:TextBox ID="txtFirstName" runat="server" MaxLength="50" />
                        <asp:RequiredFieldValidator ID="valReqFirstName" runat="server" ControlToValidate="txtFirstName" ErrorMessage="Please enter your first name." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqFirstName" runat="server" TargetControlID="valReqFirstName" />
                    </td>
                </tr>
                <tr>
                    <td>Last Name</td>
                    <td>
                        <asp:TextBox ID="txtLastName" runat="server" MaxLength="50" />
                        <asp:RequiredFieldValidator ID="valReqLastName" runat="server" ControlToValidate="txtLastName" ErrorMessage="Please enter your last name." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqLastName" runat="server" TargetControlID="valReqLastName" />
                    </td>
                </tr>
                <tr>
                    <td>Company Name</td>
                    <td>
                        <asp:TextBox ID="txtCompanyName" runat="server" MaxLength="100" />
                        <asp:RequiredFieldValidator ID="valReqCompanyName" runat="server" ControlToValidate="txtCompanyName" ErrorMessage="Please enter your company name." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqCompanyName" runat="server" TargetControlID="valReqCompanyName" />
                    </td>
                </tr>
                <tr>
                    <td>Designation</td>
                    <td><asp:TextBox ID="txtDesignation" runat="server" MaxLength="50" /></td>
                </tr>
                <tr>
                    <td>Phone No</td>
                    <td><asp:TextBox ID="txtPhoneNo" runat="server" MaxLength="50" /></td>
                </tr>
                <tr>
                    <td>Mobile No</td>
                    <td><asp:TextBox ID="txtMobileNo" runat="server" MaxLength="50" /></td>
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
                    <td>Postal Address</td>
                    <td><asp:TextBox ID="txtPostalAddress" runat="server" MaxLength="200" /></td>
                </tr>
                <tr>
                    <td>Suburb</td>
                    <td><asp:TextBox ID="txtSuburb" runat="server" MaxLength="50" /></td>
                </tr>
                <tr>
                    <td>Post Code</td>
                    <td><asp:TextBox ID="txtPostCode" runat="server" MaxLength="20" /></td>
                </tr>
                <tr>
                    <td>State</td>
                    <td><asp:TextBox ID="txtState" runat="server" MaxLength="50" /></td>
                </tr>
                <tr>
                    <td>I would like</td>
                    <td>
                        <asp:DropDownList ID="ddlLike" runat="server" />
                        <asp:RequiredFieldValidator ID="valReqLike" runat="server" ControlToValidate="ddlLike" InitialValue="0" ErrorMessage="Please select what you would like." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqLike" runat="server" TargetControlID="valReqLike" />
                    </td>
                </tr>
                <tr>
                    <td>Product</td>
                    <td>
                        <asp:DropDownList ID="ddlProducts" runat="server" />
                        <asp:RequiredFieldValidator ID="valReqProducts" runat="server" ControlToValidate="ddlProducts" InitialValue="0" ErrorMessage="Please select a product." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqProducts" runat="server" TargetControlID="valReqProducts" />
                    </td>
                </tr>
                <tr>
                    <td>How did you hear of us</td>
                    <td><asp:DropDownList ID="ddlReference" runat="server" /></td>
                </tr>
                <tr>
                    <td>Comments</td>
                    <td><textarea id="txtComments" runat="server" rows="6" cols="50"></textarea></td>
                </tr>
                <tr>
                    <td></td>
                    <td>
                        <asp:Button ID="btnSubmit" runat="server" Text="Submit" />
                        <asp:Button ID="btnCancel" runat="server" Text="Cancel" CausesValidation="false" />
                    </td>
                </tr>
            </table>
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
