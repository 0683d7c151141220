<%@ Page Inherits="Profile" MasterPageFile="~/TeleMarket.master" %>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
    <asp:UpdatePanel ID="pnlNewsletter" runat="server">
        <ContentTemplate>
            <h3>Profile</h3>
            <table>
                <tr>
                    <td>Title</td>
                    <td>
                        <asp:DropDownList ID="ddlTitle" runat="server">
                            <asp:ListItem Value="0">--Select--</asp:ListItem>
                            <asp:ListItem Value="Mr.">Mr.</asp:ListItem>
                            <asp:ListItem Value="Mrs.">Mrs.</asp:ListItem>
                            <asp:ListItem Value="Ms.">Ms.</asp:ListItem>
                            <asp:ListItem Value="Dr.">Dr.</asp:ListItem>
                        </asp:DropDownList>
                        <asp:RequiredFieldValidator ID="valReqTitle" runat="server" ControlToValidate="ddlTitle" InitialValue="0" ErrorMessage="Please select a title." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqTitle" runat="server" TargetControlID="valReqTitle" />
                    </td>
                </tr>
                <tr>
                    <td>First Name</td>
                    <td>
                        <asp:TextBox ID="txtFirstName" runat="server" MaxLength="50" />
                        <asp:RequiredFieldValidator ID="valReqFirstName" runat="server" ControlToValidate="txtFirstName" ErrorMessage="Please enter your first name." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqFirstName" runat="server" TargetControlID="valReqFirstName" />
                    </td>
                </tr>
                <tr>
                    <td>Middle Initial</td>
                    <td><asp:TextBox ID="txtMiddleInitial" runat="server" MaxLength="10" /></td>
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
                    <td>Gender</td>
                    <td>
                        <asp:DropDownList ID="ddlGender" runat="server">
                            <asp:ListItem Value="0">--Select--</asp:ListItem>
                            <asp:ListItem Value="Male">Male</asp:ListItem>
                            <asp:ListItem Value="Female">Female</asp:ListItem>
                        </asp:DropDownList>
                        <asp:RequiredFieldValidator ID="valReqGender" runat="server" ControlToValidate="ddlGender" InitialValue="0" ErrorMessage="Please select your gender." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqGender" runat="server" TargetControlID="valReqGender" />
                    </td>
                </tr>
                <tr>
                    <td>Address 1</td>
                    <td><asp:TextBox ID="txtAddress1" runat="server" MaxLength="100" /></td>
                </tr>
                <tr>
                    <td>Address 2</td>
                    <td><asp:TextBox ID="txtAddress2" runat="server" MaxLength="100" /></td>
                </tr>
                <tr>
                    <td>City</td>
                    <td><asp:TextBox ID="txtCity" runat="server" MaxLength="50" /></td>
                </tr>
                <tr>
                    <td>State</td>
                    <td><asp:TextBox ID="txtState" runat="server" MaxLength="50" /></td>
                </tr>
                <tr>
                    <td>ZIP</td>
                    <td><asp:TextBox ID="txtZIP" runat="server" MaxLength="20" /></td>
                </tr>
                <tr>
                    <td>Country</td>
                    <td>
                        <asp:DropDownList ID="ddlCountry" runat="server" />
                        <asp:RequiredFieldValidator ID="valReqCountry" runat="server" ControlToValidate="ddlCountry" InitialValue="0" ErrorMessage="Please select your country." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqCountry" runat="server" TargetControlID="valReqCountry" />
                    </td>
                </tr>
                <tr>
                    <td>Phone No</td>
                    <td><asp:TextBox ID="txtPhoneNo" runat="server" MaxLength="30" /></td>
                </tr>
                <tr>
                    <td>Mobile No</td>
                    <td><asp:TextBox ID="txtMobileNo" runat="server" MaxLength="30" /></td>
                </tr>
                <tr>
                    <td></td>
                    <td>
                        <asp:Button ID="btnSubmit" runat="server" Text="Save" />
                        <asp:Button ID="btnCancel" runat="server" Text="Cancel" CausesValidation="False" />
                    </td>
                </tr>
            </table>
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
