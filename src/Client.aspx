<%@ Page Inherits="Client" MasterPageFile="~/TeleMarket.master" %>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
    <asp:UpdatePanel ID="pnlClient" runat="server">
        <ContentTemplate>
            <h3>Client</h3>
            <ajaxToolkit:TabContainer ID="ClientTabs" runat="server" ActiveTabIndex="0">
                <ajaxToolkit:TabPanel ID="PerInfo" runat="server" HeaderText="Personal Info">
                    <ContentTemplate>
                        <asp:UpdatePanel ID="pnlPerInfo" runat="server">
                            <ContentTemplate>
                                <table>
                                    <tr><td>First Name</td><td><asp:TextBox ID="txtFirstName" runat="server" MaxLength="50" /></td></tr>
                                    <tr><td>Last Name</td><td><asp:TextBox ID="txtLastName" runat="server" MaxLength="50" /></td></tr>
                                    <tr><td>Company Name</td><td><asp:TextBox ID="txtCompName" runat="server" MaxLength="100" /></td></tr>
                                    <tr><td>E-mail</td><td><asp:TextBox ID="txtEmail" runat="server" MaxLength="100" /></td></tr>
                                    <tr><td>Phone No</td><td><asp:TextBox ID="txtPhoneNo" runat="server" MaxLength="30" /></td></tr>
                                    <tr><td>Mobile No</td><td><asp:TextBox ID="txtMobileNo" runat="server" MaxLength="30" /></td></tr>
                                    <tr><td>Fax No</td><td><asp:TextBox ID="txtFaxNo" runat="server" MaxLength="30" /></td></tr>
                                    <tr><td>Reference</td><td><asp:DropDownList ID="ddlRefType" runat="server" /></td></tr>
                                    <tr><td>Bound Type</td><td><asp:DropDownList ID="ddlBoundType" runat="server" /></td></tr>
                                </table>
                            </ContentTemplate>
                        </asp:UpdatePanel>
                    </ContentTemplate>
                </ajaxToolkit:TabPanel>
                <ajaxToolkit:TabPanel ID="CompInfo" runat="server" HeaderText="Company Info">
                    <ContentTemplate>
                        <asp:UpdatePanel ID="pnlCompInfo" runat="server">
                            <ContentTemplate>
                                <table>
                                    <tr><td>Designation</td><td><asp:TextBox ID="txtDesignation" runat="server" MaxLength="50" /></td></tr>
                                    <tr><td>Phone No</td><td><asp:TextBox ID="txtCompPhoneNo" runat="server" MaxLength="30" /></td></tr>
                                    <tr><td>Fax No</td><td><asp:TextBox ID="txtCompFaxNo" runat="server" MaxLength="30" /></td></tr>
                                    <tr><td>Industry Type</td><td><asp:DropDownList ID="ddlIndType" runat="server" /></td></tr>
                                    <tr><td>Web Site</td><td><asp:TextBox ID="txtURL" runat="server" MaxLength="100" /></td></tr>
                                    <tr><td>Address 1</td><td><asp:TextBox ID="txtCompAdd1" runat="server" MaxLength="100" /></td></tr>
                                    <tr><td>Address 2</td><td><asp:TextBox ID="txtCompAdd2" runat="server" MaxLength="100" /></td></tr>
                                    <tr><td>City</td><td><asp:TextBox ID="txtCompCity" runat="server" MaxLength="50" /></td></tr>
                                    <tr><td>State</td><td><asp:TextBox ID="txtCompState" runat="server" MaxLength="50" /></td></tr>
                                    <tr><td>ZIP</td><td><asp:TextBox ID="txtCompZip" runat="server" MaxLength="20" /></td></tr>
                                    <tr><td>Country</td><td><asp:DropDownList ID="ddlCompCountry" runat="server" /></td></tr>
                                </table>
                            </ContentTemplate>
                        </asp:UpdatePanel>
                    </ContentTemplate>
                </ajaxToolkit:TabPanel>
                <ajaxToolkit:TabPanel ID="ContInfo" runat="server" HeaderText="Contact Info">
                    <ContentTemplate>
                        <asp:UpdatePanel ID="pnlContInfo" runat="server">
                            <ContentTemplate>
                                <table>
                                    <tr><td>House No</td><td><asp:TextBox ID="txtHouseNo" runat="server" MaxLength="20" /></td></tr>
                                    <tr><td>Street Name</td><td><asp:TextBox ID="txtStreetName" runat="server" MaxLength="100" /></td></tr>
                                    <tr><td>City</td><td><asp:TextBox ID="txtCity" runat="server" MaxLength="50" /></td></tr>
                                    <tr><td>State</td><td><asp:TextBox ID="txtState" runat="server" MaxLength="50" /></td></tr>
                                    <tr><td>ZIP</td><td><asp:TextBox ID="txtZipCode" runat="server" MaxLength="20" /></td></tr>
                                    <tr><td>Country</td><td><asp:DropDownList ID="ddlCountry" runat="server" /></td></tr>
                                </table>
                            </ContentTemplate>
                        </asp:UpdatePanel>
                    </ContentTemplate>
                </ajaxToolkit:TabPanel>
            </ajaxToolkit:TabContainer>
            <asp:Button ID="btnSubmit" runat="server" Text="Submit" />
            <asp:Button ID="btnCancel" runat="server" Text="Cancel" CausesValidation="False" />
            <asp:Panel ID="pnlFollow" runat="server" Visible="False">
                <asp:Button ID="btnFollowUp" runat="server" Text="Follow Up" CausesValidation="False" />
                <asp:Button ID="btnAppointment" runat="server" Text="Appointment" CausesValidation="False" />
            </asp:Panel>
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
