<%@ Page Inherits="EnquiryInfo" MasterPageFile="~/TeleMarket.master" %>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
    <asp:UpdatePanel ID="pnlEnquiry" runat="server">
        <ContentTemplate>
            <h3>Inbound List</h3>
            <ajaxToolkit:TabContainer ID="tabEnquiry" runat="server" ActiveTabIndex="0">
                <ajaxToolkit:TabPanel ID="pnlContact" runat="server" HeaderText="Contact Us">
                    <ContentTemplate>
                        <asp:GridView ID="gMain" runat="server" AutoGenerateColumns="False" AllowPaging="True" AllowSorting="True" PageSize="10" EmptyDataText="No messages." Width="100%">
                            <Columns>
                                <asp:BoundField DataField="Name" HeaderText="Name" SortExpression="Name" />
                                <asp:BoundField DataField="Email" HeaderText="E-mail" SortExpression="Email" />
                                <asp:BoundField DataField="PhoneNo" HeaderText="Phone No" SortExpression="PhoneNo" />
                                <asp:BoundField DataField="Subject" HeaderText="Subject" SortExpression="Subject" />
                                <asp:BoundField DataField="Message" HeaderText="Message" />
                                <asp:BoundField DataField="CreatedDt" HeaderText="Received" SortExpression="CreatedDt" />
                                <asp:TemplateField>
                                    <ItemTemplate>
                                        <asp:ImageButton ID="imgDelete" runat="server" ImageUrl="~/images/icon_delete.gif" AlternateText="Delete" CommandName="DeleteItem" CommandArgument='<%# Eval("CID") %>' />
                                    </ItemTemplate>
                                </asp:TemplateField>
                            </Columns>
                        </asp:GridView>
                    </ContentTemplate>
                </ajaxToolkit:TabPanel>
                <ajaxToolkit:TabPanel ID="pnlProdEnquiry" runat="server" HeaderText="Product Enquiry">
                    <ContentTemplate>
                        <asp:GridView ID="gProdEnquiry" runat="server" AutoGenerateColumns="False" AllowPaging="True" AllowSorting="True" PageSize="10" EmptyDataText="No enquiries." Width="100%">
                            <Columns>
                                <asp:BoundField DataField="FirstName" HeaderText="First Name" SortExpression="PE.FirstName" />
                                <asp:BoundField DataField="LastName" HeaderText="Last Name" SortExpression="PE.LastName" />
                                <asp:BoundField DataField="CompanyName" HeaderText="Company" SortExpression="PE.CompanyName" />
                                <asp:BoundField DataField="Email" HeaderText="E-mail" SortExpression="PE.Email" />
                                <asp:BoundField DataField="PhoneNo" HeaderText="Phone No" />
                                <asp:BoundField DataField="LikeContact" HeaderText="Preference" SortExpression="LikeContact" />
                                <asp:BoundField DataField="ProductsEnquiry" HeaderText="Product" SortExpression="ProductsEnquiry" />
                                <asp:BoundField DataField="ReferenceEnquiry" HeaderText="Reference" SortExpression="ReferenceEnquiry" />
                                <asp:BoundField DataField="Comment" HeaderText="Comment" />
                                <asp:TemplateField>
                                    <ItemTemplate>
                                        <asp:ImageButton ID="imgDelete" runat="server" ImageUrl="~/images/icon_delete.gif" AlternateText="Delete" CommandName="DeleteItem" CommandArgument='<%# Eval("EnquiryID") %>' />
                                    </ItemTemplate>
                                </asp:TemplateField>
                            </Columns>
                        </asp:GridView>
                    </ContentTemplate>
                </ajaxToolkit:TabPanel>
                <ajaxToolkit:TabPanel ID="pnlFeedBack" runat="server" HeaderText="Feedback">
                    <ContentTemplate>
                        <asp:GridView ID="gMainFeedback" runat="server" AutoGenerateColumns="False" AllowPaging="True" AllowSorting="True" PageSize="10" EmptyDataText="No feedback." Width="100%">
                            <Columns>
                                <asp:BoundField DataField="FirstName" HeaderText="First Name" SortExpression="FirstName" />
                                <asp:BoundField DataField="LastName" HeaderText="Last Name" SortExpression="LastName" />
                                <asp:BoundField DataField="CompanyName" HeaderText="Company" SortExpression="CompanyName" />
                                <asp:BoundField DataField="ProductName" HeaderText="Product" SortExpression="ProductName" />
                                <asp:BoundField DataField="CountryName" HeaderText="Country" SortExpression="CountryName" />
                                <asp:BoundField DataField="Satisfaction" HeaderText="Satisfaction" SortExpression="Satisfaction" />
                                <asp:BoundField DataField="Quality" HeaderText="Quality" SortExpression="Quality" />
                                <asp:BoundField DataField="Costs" HeaderText="Costs" SortExpression="Costs" />
                                <asp:BoundField DataField="TimelyDelivery" HeaderText="Timely Delivery" SortExpression="TimelyDelivery" />
                                <asp:BoundField DataField="Rating" HeaderText="Rating" SortExpression="Rating" />
                                <asp:BoundField DataField="Comment" HeaderText="Comment" />
                                <asp:TemplateField>
                                    <ItemTemplate>
                                        <asp:ImageButton ID="imgDelete" runat="server" ImageUrl="~/images/icon_delete.gif" AlternateText="Delete" CommandName="DeleteItem" CommandArgument='<%# Eval("FeedBackID") %>' />
                                    </ItemTemplate>
                                </asp:TemplateField>
                            </Columns>
                        </asp:GridView>
                    </ContentTemplate>
                </ajaxToolkit:TabPanel>
            </ajaxToolkit:TabContainer>
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
