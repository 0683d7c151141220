<%@ Page Inherits="FollowClient" MasterPageFile="~/TeleMarket.master" %>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
    <asp:UpdatePanel ID="pnlFollowClient" runat="server">
        <ContentTemplate>
            <h3>Follow Up Client</h3>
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
            <h3>Follow Up</h3>
            <table>
                <tr>
                    <td>Response</td>
                    <td>
                        <asp:DropDownList ID="ddlReference" runat="server" />
                        <asp:RequiredFieldValidator ID="valReqReference" runat="server" ControlToValidate="ddlReference" InitialValue="0" ErrorMessage="Please select the response type." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqReference" runat="server" TargetControlID="valReqReference" />
                    </td>
                </tr>
                <tr><td>Description</td><td><textarea id="txtDescription" runat="server" rows="4" cols="50"></textarea></td></tr>
                <tr>
                    <td>Remind Me On (yyyy-MM-dd)</td>
                    <td>
                        <input type="text" name="ReminderDate" id="ReminderDate" />
                        <asp:DropDownList ID="ddlHour" runat="server"><asp:ListItem>00</asp:ListItem><asp:ListItem>01</asp:ListItem><asp:ListItem>02</asp:ListItem><asp:ListItem>03</asp:ListItem><asp:ListItem>04</asp:ListItem><asp:ListItem>05</asp:ListItem><asp:ListItem>06</asp:ListItem><asp:ListItem>07</asp:ListItem><asp:ListItem>08</asp:ListItem><asp:ListItem>09</asp:ListItem><asp:ListItem>10</asp:ListItem><asp:ListItem>11</asp:ListItem><asp:ListItem>12</asp:ListItem><asp:ListItem>13</asp:ListItem><asp:ListItem>14</asp:ListItem><asp:ListItem>15</asp:ListItem><asp:ListItem>16</asp:ListItem><asp:ListItem>17</asp:ListItem><asp:ListItem>18</asp:ListItem><asp:ListItem>19</asp:ListItem><asp:ListItem>20</asp:ListItem><asp:ListItem>21</asp:ListItem><asp:ListItem>22</asp:ListItem><asp:ListItem>23</asp:ListItem></asp:DropDownList> :
                        <asp:DropDownList ID="ddlMinute" runat="server"><asp:ListItem>00</asp:ListItem><asp:ListItem>15</asp:ListItem><asp:ListItem>30</asp:ListItem><asp:ListItem>45</asp:ListItem></asp:DropDownList>
                    </td>
                </tr>
                <tr>
                    <td></td>
                    <td>
                        <asp:Button ID="btnSubmit" runat="server" Text="Submit" />
                        <asp:Button ID="btnAppointment" runat="server" Text="Appointment" CausesValidation="False" />
                        <asp:Button ID="btnQuotation" runat="server" Text="Quotation" CausesValidation="False" />
                    </td>
                </tr>
            </table>
            <asp:GridView ID="gMain" runat="server" AutoGenerateColumns="False" AllowPaging="True" AllowSorting="True" PageSize="10" EmptyDataText="No follow-ups yet." Width="100%">
                <Columns>
                    <asp:TemplateField HeaderText="Response" SortExpression="ResponseType">
                        <ItemTemplate><asp:Literal ID="ltrResponse" runat="server" /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:BoundField DataField="Description" HeaderText="Description" SortExpression="Description" />
                    <asp:TemplateField HeaderText="Reminder" SortExpression="ReminderMe">
                        <ItemTemplate><asp:Literal ID="ltrReminder" runat="server" /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Operator" SortExpression="OperatorID">
                        <ItemTemplate><asp:Literal ID="ltrOperator" runat="server" /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:BoundField DataField="CreatedDt" HeaderText="Created" SortExpression="CreatedDt" />
                </Columns>
            </asp:GridView>
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
