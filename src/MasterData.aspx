<%@ Page Inherits="MasterData" MasterPageFile="~/TeleMarket.master" %>
<%-- Each tab is its own form (ValidationGroup = the tab); in-row Update buttons validate the "...Edit" group. --%>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
<asp:UpdatePanel ID="pnlRootMain" runat="server">
<ContentTemplate>
<ajaxToolkit:TabContainer ID="tabMaster" runat="server" ActiveTabIndex="0">

    <ajaxToolkit:TabPanel ID="pnlBound" runat="server" HeaderText="Bound Type">
        <ContentTemplate>
            <asp:UpdatePanel ID="pnlBoundType" runat="server">
                <ContentTemplate>
                    Bound Type
                    <asp:TextBox ID="txtBoundType" runat="server" MaxLength="50" />
                    <asp:RequiredFieldValidator ID="valReqBoundType" runat="server" ControlToValidate="txtBoundType" ErrorMessage="Please enter the bound type." Display="Dynamic" ValidationGroup="Bound">*</asp:RequiredFieldValidator>
                    <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqBoundType" runat="server" TargetControlID="valReqBoundType" />
                    <asp:Button ID="btnBound_Save" runat="server" Text="Save" ValidationGroup="Bound" />
                    <asp:Button ID="btnBound_Cancel" runat="server" Text="Cancel" CausesValidation="False" />
                    <asp:GridView ID="grdBound" runat="server" AutoGenerateColumns="False" AllowPaging="True" AllowSorting="True" PageSize="10" DataKeyNames="BoundID" EmptyDataText="No bound types.">
                        <Columns>
                            <asp:TemplateField HeaderText="Bound Type" SortExpression="BoundType">
                                <ItemTemplate><%# Eval("BoundType") %></ItemTemplate>
                                <EditItemTemplate>
                                    <asp:TextBox ID="txtEditBoundType" runat="server" MaxLength="50" Text='<%# Bind("BoundType") %>' />
                                    <asp:RequiredFieldValidator ID="valReqEditBoundType" runat="server" ControlToValidate="txtEditBoundType" ErrorMessage="Please enter the bound type." Display="Dynamic" ValidationGroup="BoundEdit">*</asp:RequiredFieldValidator>
                                </EditItemTemplate>
                            </asp:TemplateField>
                            <asp:TemplateField HeaderText="Operator">
                                <ItemTemplate><asp:Literal ID="ltrOperator" runat="server" /></ItemTemplate>
                            </asp:TemplateField>
                            <asp:BoundField DataField="CreatedDt" HeaderText="Created" SortExpression="CreatedDt" ReadOnly="True" />
                            <asp:TemplateField>
                                <ItemTemplate>
                                    <asp:LinkButton ID="lnkEdit" runat="server" CommandName="Edit" Text="Edit" CausesValidation="False" />
                                    <asp:ImageButton ID="imgDelete" runat="server" ImageUrl="~/images/icon_delete.gif" AlternateText="Delete" CommandName="DeleteItem" CommandArgument='<%# Eval("BoundID") %>' CausesValidation="False" OnClientClick="return confirm('Confirm Delete?');" />
                                </ItemTemplate>
                                <EditItemTemplate>
                                    <asp:LinkButton ID="lnkUpdate" runat="server" CommandName="Update" Text="Update" ValidationGroup="BoundEdit" />
                                    <asp:LinkButton ID="lnkCancel" runat="server" CommandName="Cancel" Text="Cancel" CausesValidation="False" />
                                </EditItemTemplate>
                            </asp:TemplateField>
                        </Columns>
                    </asp:GridView>
                </ContentTemplate>
            </asp:UpdatePanel>
        </ContentTemplate>
    </ajaxToolkit:TabPanel>

    <ajaxToolkit:TabPanel ID="pnlCompanyInfo" runat="server" HeaderText="Company Profile">
        <ContentTemplate>
            <asp:UpdatePanel ID="pnlCompanyType" runat="server">
                <ContentTemplate>
                    <table>
                        <tr>
                            <td>First Name</td>
                            <td>
                                <asp:TextBox ID="txtFirstName" runat="server" MaxLength="50" />
                                <asp:RequiredFieldValidator ID="valReqFirstName" runat="server" ControlToValidate="txtFirstName" ErrorMessage="Please enter the first name." Display="Dynamic" ValidationGroup="Company">*</asp:RequiredFieldValidator>
                                <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqFirstName" runat="server" TargetControlID="valReqFirstName" />
                            </td>
                        </tr>
                        <tr>
                            <td>Last Name</td>
                            <td>
                                <asp:TextBox ID="txtLastName" runat="server" MaxLength="50" />
                                <asp:RequiredFieldValidator ID="valReqLastName" runat="server" ControlToValidate="txtLastName" ErrorMessage="Please enter the last name." Display="Dynamic" ValidationGroup="Company">*</asp:RequiredFieldValidator>
                                <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqLastName" runat="server" TargetControlID="valReqLastName" />
                            </td>
                        </tr>
                        <tr>
                            <td>Company Name</td>
                            <td>
                                <asp:TextBox ID="txtCompanyName" runat="server" MaxLength="100" />
                                <asp:RequiredFieldValidator ID="valReqCompany" runat="server" ControlToValidate="txtCompanyName" ErrorMessage="Please enter the company name." Display="Dynamic" ValidationGroup="Company">*</asp:RequiredFieldValidator>
                                <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqCompany" runat="server" TargetControlID="valReqCompany" />
                            </td>
                        </tr>
                        <tr>
                            <td>E-mail</td>
                            <td>
                                <asp:TextBox ID="txtEmail" runat="server" MaxLength="100" />
                                <asp:RequiredFieldValidator ID="valReqEmail" runat="server" ControlToValidate="txtEmail" ErrorMessage="Please enter the e-mail." Display="Dynamic" ValidationGroup="Company">*</asp:RequiredFieldValidator>
                                <asp:RegularExpressionValidator ID="RegEmail" runat="server" ControlToValidate="txtEmail" ErrorMessage="Please enter a valid e-mail." Display="Dynamic" ValidationGroup="Company" ValidationExpression="\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*">*</asp:RegularExpressionValidator>
                                <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqEmail" runat="server" TargetControlID="valReqEmail" />
                                <ajaxToolkit:ValidatorCalloutExtender ID="Ext_RegEmail" runat="server" TargetControlID="RegEmail" />
                            </td>
                        </tr>
                        <tr>
                            <td>Logo</td>
                            <td><asp:FileUpload ID="CompanyLogo" runat="server" /> <asp:Literal ID="ltrCompLogo" runat="server" /></td>
                        </tr>
                        <tr><td>Logo Alt Text</td><td><asp:TextBox ID="txtLogoAltText" runat="server" MaxLength="100" /></td></tr>
                        <tr><td>Phone No</td><td><asp:TextBox ID="txtPhoneNo" runat="server" MaxLength="20" /></td></tr>
                        <tr><td>Mobile No</td><td><asp:TextBox ID="txtMobileNo" runat="server" MaxLength="20" /></td></tr>
                        <tr><td>Fax No</td><td><asp:TextBox ID="txtFaxNo" runat="server" MaxLength="20" /></td></tr>
                        <tr><td>Address 1</td><td><asp:TextBox ID="txtAddress1" runat="server" MaxLength="100" /></td></tr>
                        <tr><td>Address 2</td><td><asp:TextBox ID="txtAddress2" runat="server" MaxLength="100" /></td></tr>
                        <tr><td>City</td><td><asp:TextBox ID="txtCity" runat="server" MaxLength="50" /></td></tr>
                        <tr><td>State</td><td><asp:TextBox ID="txtState" runat="server" MaxLength="50" /></td></tr>
                        <tr><td>Postcode</td><td><asp:TextBox ID="txtPostcode" runat="server" MaxLength="10" /></td></tr>
                        <tr><td>Country</td><td><asp:DropDownList ID="ddlCompCountry" runat="server" /></td></tr>
                        <tr><td>Comment</td><td><textarea id="txtComment" runat="server" rows="4" cols="40"></textarea></td></tr>
                        <tr>
                            <td></td>
                            <td>
                                <asp:Button ID="btnCompany_Save" runat="server" Text="Save" ValidationGroup="Company" />
                                <asp:Button ID="btnCompany_Cancel" runat="server" Text="Cancel" CausesValidation="False" />
                            </td>
                        </tr>
                    </table>
                </ContentTemplate>
                <Triggers><asp:PostBackTrigger ControlID="btnCompany_Save" /></Triggers>
            </asp:UpdatePanel>
        </ContentTemplate>
    </ajaxToolkit:TabPanel>

    <ajaxToolkit:TabPanel ID="pnlCountry" runat="server" HeaderText="Country">
        <ContentTemplate>
            <asp:UpdatePanel ID="pnlCountryType" runat="server">
                <ContentTemplate>
                    Country
                    <asp:TextBox ID="txtCountryName" runat="server" MaxLength="50" />
                    <asp:RequiredFieldValidator ID="valReqCountry" runat="server" ControlToValidate="txtCountryName" ErrorMessage="Please enter the country." Display="Dynamic" ValidationGroup="Country">*</asp:RequiredFieldValidator>
                    <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqCountry" runat="server" TargetControlID="valReqCountry" />
                    <asp:Button ID="btnCountry_Save" runat="server" Text="Save" ValidationGroup="Country" />
                    <asp:Button ID="btnCountry_Cancel" runat="server" Text="Cancel" CausesValidation="False" />
                    <asp:GridView ID="grdCountry" runat="server" AutoGenerateColumns="False" AllowPaging="True" AllowSorting="True" PageSize="10" DataKeyNames="CountryID" EmptyDataText="No countries.">
                        <Columns>
                            <asp:TemplateField HeaderText="Country" SortExpression="CountryName">
                                <ItemTemplate><%# Eval("CountryName") %></ItemTemplate>
                                <EditItemTemplate><asp:TextBox ID="txtEditCountry" runat="server" MaxLength="50" Text='<%# Bind("CountryName") %>' /></EditItemTemplate>
                            </asp:TemplateField>
                            <asp:BoundField DataField="CreatedDt" HeaderText="Created" SortExpression="CreatedDt" ReadOnly="True" />
                            <asp:TemplateField>
                                <ItemTemplate>
                                    <asp:LinkButton ID="lnkEdit" runat="server" CommandName="Edit" Text="Edit" CausesValidation="False" />
                                    <asp:ImageButton ID="imgDelete" runat="server" ImageUrl="~/images/icon_delete.gif" AlternateText="Delete" CommandName="DeleteItem" CommandArgument='<%# Eval("CountryID") %>' CausesValidation="False" OnClientClick="return confirm('Confirm Delete?');" />
                                </ItemTemplate>
                                <EditItemTemplate>
                                    <asp:LinkButton ID="lnkUpdate" runat="server" CommandName="Update" Text="Update" ValidationGroup="CountryEdit" />
                                    <asp:LinkButton ID="lnkCancel" runat="server" CommandName="Cancel" Text="Cancel" CausesValidation="False" />
                                </EditItemTemplate>
                            </asp:TemplateField>
                        </Columns>
                    </asp:GridView>
                </ContentTemplate>
            </asp:UpdatePanel>
        </ContentTemplate>
    </ajaxToolkit:TabPanel>

    <ajaxToolkit:TabPanel ID="pnlIndus" runat="server" HeaderText="Industry Type">
        <ContentTemplate>
            <asp:UpdatePanel ID="pnlIndusType" runat="server">
                <ContentTemplate>
                    <table>
                        <tr>
                            <td>Industry Type</td>
                            <td>
                                <asp:TextBox ID="txtIndustryType" runat="server" MaxLength="50" />
                                <asp:RequiredFieldValidator ID="valReqIndusType" runat="server" ControlToValidate="txtIndustryType" ErrorMessage="Please enter the industry type." Display="Dynamic" ValidationGroup="Indus">*</asp:RequiredFieldValidator>
                                <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqIndusType" runat="server" TargetControlID="valReqIndusType" />
                            </td>
                        </tr>
                        <tr><td>Description</td><td><textarea id="txtIndusDesc" runat="server" rows="3" cols="40"></textarea></td></tr>
                        <tr>
                            <td></td>
                            <td>
                                <asp:Button ID="btnIndus_Save" runat="server" Text="Save" ValidationGroup="Indus" />
                                <asp:Button ID="btnIndus_Cancel" runat="server" Text="Cancel" CausesValidation="False" />
                            </td>
                        </tr>
                    </table>
                    <asp:GridView ID="grdIndus" runat="server" AutoGenerateColumns="False" AllowPaging="True" AllowSorting="True" PageSize="10" DataKeyNames="IndusID" EmptyDataText="No industry types.">
                        <Columns>
                            <asp:TemplateField HeaderText="Industry Type" SortExpression="IndustryType">
                                <ItemTemplate><%# Eval("IndustryType") %></ItemTemplate>
                                <EditItemTemplate>
                                    <asp:TextBox ID="txtEditIndus" runat="server" MaxLength="50" Text='<%# Bind("IndustryType") %>' />
                                    <asp:RequiredFieldValidator ID="valReqEditIndus" runat="server" ControlToValidate="txtEditIndus" ErrorMessage="Please enter the industry type." Display="Dynamic" ValidationGroup="IndusEdit">*</asp:RequiredFieldValidator>
                                </EditItemTemplate>
                            </asp:TemplateField>
                            <asp:TemplateField HeaderText="Description" SortExpression="Description">
                                <ItemTemplate><%# Eval("Description") %></ItemTemplate>
                                <EditItemTemplate><textarea id="txtEditIndusDesc" runat="server" rows="3" cols="30" value='<%# Eval("Description") %>'></textarea></EditItemTemplate>
                            </asp:TemplateField>
                            <asp:TemplateField>
                                <ItemTemplate>
                                    <asp:LinkButton ID="lnkEdit" runat="server" CommandName="Edit" Text="Edit" CausesValidation="False" />
                                    <asp:ImageButton ID="imgDelete" runat="server" ImageUrl="~/images/icon_delete.gif" AlternateText="Delete" CommandName="DeleteItem" CommandArgument='<%# Eval("IndusID") %>' CausesValidation="False" OnClientClick="return confirm('Confirm Delete?');" />
                                </ItemTemplate>
                                <EditItemTemplate>
                                    <asp:LinkButton ID="lnkUpdate" runat="server" CommandName="Update" Text="Update" ValidationGroup="IndusEdit" />
                                    <asp:LinkButton ID="lnkCancel" runat="server" CommandName="Cancel" Text="Cancel" CausesValidation="False" />
                                </EditItemTemplate>
                            </asp:TemplateField>
                        </Columns>
                    </asp:GridView>
                </ContentTemplate>
            </asp:UpdatePanel>
        </ContentTemplate>
    </ajaxToolkit:TabPanel>

    <ajaxToolkit:TabPanel ID="pnlPreference" runat="server" HeaderText="Preference">
        <ContentTemplate>
            <asp:UpdatePanel ID="pnlPreferenceType" runat="server">
                <ContentTemplate>
                    Preference
                    <asp:TextBox ID="txtPreferenceType" runat="server" MaxLength="50" />
                    <asp:RequiredFieldValidator ID="valReqPreference" runat="server" ControlToValidate="txtPreferenceType" ErrorMessage="Please enter the preference." Display="Dynamic" ValidationGroup="Preference">*</asp:RequiredFieldValidator>
                    <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqPreference" runat="server" TargetControlID="valReqPreference" />
                    <asp:Button ID="btnPreference_Save" runat="server" Text="Save" ValidationGroup="Preference" />
                    <asp:Button ID="btnPreference_Cancel" runat="server" Text="Cancel" CausesValidation="False" />
                    <asp:GridView ID="grdPreference" runat="server" AutoGenerateColumns="False" AllowPaging="True" AllowSorting="True" PageSize="10" DataKeyNames="PreferID" EmptyDataText="No preferences.">
                        <Columns>
                            <asp:TemplateField HeaderText="Preference" SortExpression="Name">
                                <ItemTemplate><%# Eval("Name") %></ItemTemplate>
                                <EditItemTemplate>
                                    <asp:TextBox ID="txtEditPreference" runat="server" MaxLength="50" Text='<%# Bind("Name") %>' />
                                    <asp:RequiredFieldValidator ID="valReqEditPreference" runat="server" ControlToValidate="txtEditPreference" ErrorMessage="Please enter the preference." Display="Dynamic" ValidationGroup="PreferenceEdit">*</asp:RequiredFieldValidator>
                                </EditItemTemplate>
                            </asp:TemplateField>
                            <asp:BoundField DataField="CreatedDt" HeaderText="Created" SortExpression="CreatedDt" ReadOnly="True" />
                            <asp:TemplateField>
                                <ItemTemplate>
                                    <asp:LinkButton ID="lnkEdit" runat="server" CommandName="Edit" Text="Edit" CausesValidation="False" />
                                    <asp:ImageButton ID="imgDelete" runat="server" ImageUrl="~/images/icon_delete.gif" AlternateText="Delete" CommandName="DeleteItem" CommandArgument='<%# Eval("PreferID") %>' CausesValidation="False" OnClientClick="return confirm('Confirm Delete?');" />
                                </ItemTemplate>
                                <EditItemTemplate>
                                    <asp:LinkButton ID="lnkUpdate" runat="server" CommandName="Update" Text="Update" ValidationGroup="PreferenceEdit" />
                                    <asp:LinkButton ID="lnkCancel" runat="server" CommandName="Cancel" Text="Cancel" CausesValidation="False" />
                                </EditItemTemplate>
                            </asp:TemplateField>
                        </Columns>
                    </asp:GridView>
                </ContentTemplate>
            </asp:UpdatePanel>
        </ContentTemplate>
    </ajaxToolkit:TabPanel>

    <ajaxToolkit:TabPanel ID="pnlProduct" runat="server" HeaderText="Product">
        <ContentTemplate>
            <asp:UpdatePanel ID="pnlProductType" runat="server">
                <ContentTemplate>
                    <table>
                        <tr>
                            <td>Product Name</td>
                            <td>
                                <asp:TextBox ID="txtProductName" runat="server" MaxLength="100" />
                                <asp:RequiredFieldValidator ID="valReqProdName" runat="server" ControlToValidate="txtProductName" ErrorMessage="Please enter the product name." Display="Dynamic" ValidationGroup="Product">*</asp:RequiredFieldValidator>
                                <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqProdName" runat="server" TargetControlID="valReqProdName" />
                            </td>
                        </tr>
                        <tr>
                            <td>Title</td>
                            <td>
                                <asp:TextBox ID="txtProductTitle" runat="server" MaxLength="100" />
                                <asp:RequiredFieldValidator ID="valReqProdTitle" runat="server" ControlToValidate="txtProductTitle" ErrorMessage="Please enter the product title." Display="Dynamic" ValidationGroup="Product">*</asp:RequiredFieldValidator>
                                <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqProdTitle" runat="server" TargetControlID="valReqProdTitle" />
                            </td>
                        </tr>
                        <tr><td>Description</td><td><textarea id="txtProdDesc" runat="server" rows="4" cols="40"></textarea></td></tr>
                        <tr><td>Image</td><td><asp:FileUpload ID="fileProductImage" runat="server" /></td></tr>
                        <tr>
                            <td></td>
                            <td>
                                <asp:Button ID="btnProduct_Save" runat="server" Text="Save" ValidationGroup="Product" />
                                <asp:Button ID="btnProduct_Cancel" runat="server" Text="Cancel" CausesValidation="False" />
                            </td>
                        </tr>
                    </table>
                    <asp:GridView ID="grdProduct" runat="server" AutoGenerateColumns="False" AllowPaging="True" AllowSorting="True" PageSize="10" DataKeyNames="ProductID" EmptyDataText="No products.">
                        <Columns>
                            <asp:BoundField DataField="Name" HeaderText="Product" SortExpression="Name" />
                            <asp:BoundField DataField="Title" HeaderText="Title" SortExpression="Title" />
                            <asp:TemplateField HeaderText="Image">
                                <ItemTemplate><asp:Literal ID="ltrImageURL" runat="server" /></ItemTemplate>
                            </asp:TemplateField>
                            <asp:TemplateField>
                                <ItemTemplate>
                                    <asp:ImageButton ID="imgEdit" runat="server" ImageUrl="~/images/icon_edit.gif" AlternateText="Edit" CommandName="EditItem" CommandArgument='<%# Eval("ProductID") %>' CausesValidation="False" />
                                    <asp:ImageButton ID="imgDelete" runat="server" ImageUrl="~/images/icon_delete.gif" AlternateText="Delete" CommandName="DeleteItem" CommandArgument='<%# Eval("ProductID") %>' CausesValidation="False" OnClientClick="return confirm('Confirm Delete?');" />
                                </ItemTemplate>
                            </asp:TemplateField>
                        </Columns>
                    </asp:GridView>
                </ContentTemplate>
                <Triggers><asp:PostBackTrigger ControlID="btnProduct_Save" /></Triggers>
            </asp:UpdatePanel>
        </ContentTemplate>
    </ajaxToolkit:TabPanel>

    <ajaxToolkit:TabPanel ID="pnlReference" runat="server" HeaderText="Reference">
        <ContentTemplate>
            <asp:UpdatePanel ID="pnlReferenceType" runat="server">
                <ContentTemplate>
                    Reference
                    <asp:TextBox ID="txtReferenceName" runat="server" MaxLength="50" />
                    <asp:RequiredFieldValidator ID="valReqReference" runat="server" ControlToValidate="txtReferenceName" ErrorMessage="Please enter the reference." Display="Dynamic" ValidationGroup="Reference">*</asp:RequiredFieldValidator>
                    <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqReference" runat="server" TargetControlID="valReqReference" />
                    <asp:Button ID="btnReference_Save" runat="server" Text="Save" ValidationGroup="Reference" />
                    <asp:Button ID="btnReference_Cancel" runat="server" Text="Cancel" CausesValidation="False" />
                    <asp:GridView ID="grdReference" runat="server" AutoGenerateColumns="False" AllowPaging="True" AllowSorting="True" PageSize="10" DataKeyNames="ReferenceID" EmptyDataText="No references.">
                        <Columns>
                            <asp:TemplateField HeaderText="Reference" SortExpression="Name">
                                <ItemTemplate><%# Eval("Name") %></ItemTemplate>
                                <EditItemTemplate>
                                    <asp:TextBox ID="txtEditReference" runat="server" MaxLength="50" Text='<%# Bind("Name") %>' />
                                    <asp:RequiredFieldValidator ID="valReqEditReference" runat="server" ControlToValidate="txtEditReference" ErrorMessage="Please enter the reference." Display="Dynamic" ValidationGroup="ReferenceEdit">*</asp:RequiredFieldValidator>
                                </EditItemTemplate>
                            </asp:TemplateField>
                            <asp:BoundField DataField="CreatedDt" HeaderText="Created" SortExpression="CreatedDt" ReadOnly="True" />
                            <asp:TemplateField>
                                <ItemTemplate>
                                    <asp:LinkButton ID="lnkEdit" runat="server" CommandName="Edit" Text="Edit" CausesValidation="False" />
                                    <asp:ImageButton ID="imgDelete" runat="server" ImageUrl="~/images/icon_delete.gif" AlternateText="Delete" CommandName="DeleteItem" CommandArgument='<%# Eval("ReferenceID") %>' CausesValidation="False" OnClientClick="return confirm('Confirm Delete?');" />
                                </ItemTemplate>
                                <EditItemTemplate>
                                    <asp:LinkButton ID="lnkUpdate" runat="server" CommandName="Update" Text="Update" ValidationGroup="ReferenceEdit" />
                                    <asp:LinkButton ID="lnkCancel" runat="server" CommandName="Cancel" Text="Cancel" CausesValidation="False" />
                                </EditItemTemplate>
                            </asp:TemplateField>
                        </Columns>
                    </asp:GridView>
                </ContentTemplate>
            </asp:UpdatePanel>
        </ContentTemplate>
    </ajaxToolkit:TabPanel>

    <ajaxToolkit:TabPanel ID="pnlResponse" runat="server" HeaderText="Response Type">
        <ContentTemplate>
            <asp:UpdatePanel ID="pnlResponseType" runat="server">
                <ContentTemplate>
                    Response Type
                    <asp:TextBox ID="txtResponseType" runat="server" MaxLength="50" />
                    <asp:RequiredFieldValidator ID="valReqResponseType" runat="server" ControlToValidate="txtResponseType" ErrorMessage="Please enter the response type." Display="Dynamic" ValidationGroup="Response">*</asp:RequiredFieldValidator>
                    <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqResponseType" runat="server" TargetControlID="valReqResponseType" />
                    <asp:Button ID="btnResponse_Save" runat="server" Text="Save" ValidationGroup="Response" />
                    <asp:Button ID="btnResponse_Cancel" runat="server" Text="Cancel" CausesValidation="False" />
                    <asp:GridView ID="grdResponse" runat="server" AutoGenerateColumns="False" AllowPaging="True" AllowSorting="True" PageSize="10" DataKeyNames="ResponseID" EmptyDataText="No response types.">
                        <Columns>
                            <asp:TemplateField HeaderText="Response Type" SortExpression="ResponseType">
                                <ItemTemplate><%# Eval("ResponseType") %></ItemTemplate>
                                <EditItemTemplate>
                                    <asp:TextBox ID="txtEditResponseType" runat="server" MaxLength="50" Text='<%# Bind("ResponseType") %>' />
                                    <asp:RequiredFieldValidator ID="valReqEditResponseType" runat="server" ControlToValidate="txtEditResponseType" ErrorMessage="Please enter the response type." Display="Dynamic" ValidationGroup="ResponseEdit">*</asp:RequiredFieldValidator>
                                </EditItemTemplate>
                            </asp:TemplateField>
                            <asp:BoundField DataField="CreatedDt" HeaderText="Created" SortExpression="CreatedDt" ReadOnly="True" />
                            <asp:TemplateField>
                                <ItemTemplate>
                                    <asp:LinkButton ID="lnkEdit" runat="server" CommandName="Edit" Text="Edit" CausesValidation="False" />
                                    <asp:ImageButton ID="imgDelete" runat="server" ImageUrl="~/images/icon_delete.gif" AlternateText="Delete" CommandName="DeleteItem" CommandArgument='<%# Eval("ResponseID") %>' CausesValidation="False" OnClientClick="return confirm('Confirm Delete?');" />
                                </ItemTemplate>
                                <EditItemTemplate>
                                    <asp:LinkButton ID="lnkUpdate" runat="server" CommandName="Update" Text="Update" ValidationGroup="ResponseEdit" />
                                    <asp:LinkButton ID="lnkCancel" runat="server" CommandName="Cancel" Text="Cancel" CausesValidation="False" />
                                </EditItemTemplate>
                            </asp:TemplateField>
                        </Columns>
                    </asp:GridView>
                </ContentTemplate>
            </asp:UpdatePanel>
        </ContentTemplate>
    </ajaxToolkit:TabPanel>

    <ajaxToolkit:TabPanel ID="pnlSubscriber" runat="server" HeaderText="Newsletter Subscribers">
        <ContentTemplate>
            <asp:UpdatePanel ID="pnlSubscriberType" runat="server">
                <ContentTemplate>
                    <asp:GridView ID="grdSubscriber" runat="server" AutoGenerateColumns="False" AllowPaging="True" AllowSorting="True" PageSize="10" DataKeyNames="SubscriberID" EmptyDataText="No subscribers.">
                        <Columns>
                            <asp:BoundField DataField="Email" HeaderText="E-mail" SortExpression="Email" />
                            <asp:BoundField DataField="CreatedDt" HeaderText="Subscribed" SortExpression="CreatedDt" />
                            <asp:TemplateField>
                                <ItemTemplate>
                                    <asp:ImageButton ID="imgDelete" runat="server" ImageUrl="~/images/icon_delete.gif" AlternateText="Delete" CommandName="DeleteItem" CommandArgument='<%# Eval("SubscriberID") %>' CausesValidation="False" OnClientClick="return confirm('Confirm Delete?');" />
                                </ItemTemplate>
                            </asp:TemplateField>
                        </Columns>
                    </asp:GridView>
                </ContentTemplate>
            </asp:UpdatePanel>
        </ContentTemplate>
    </ajaxToolkit:TabPanel>

    <ajaxToolkit:TabPanel ID="pnlOurClient" runat="server" HeaderText="Our Clients">
        <ContentTemplate>
            <asp:UpdatePanel ID="pnlOurClientType" runat="server">
                <ContentTemplate>
                    <table>
                        <tr>
                            <td>Client Name</td>
                            <td>
                                <asp:TextBox ID="txtOurClientName" runat="server" MaxLength="100" />
                                <asp:RequiredFieldValidator ID="valReqOurClientName" runat="server" ControlToValidate="txtOurClientName" ErrorMessage="Please enter the client name." Display="Dynamic" ValidationGroup="OurClient">*</asp:RequiredFieldValidator>
                                <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqOurClientName" runat="server" TargetControlID="valReqOurClientName" />
                            </td>
                        </tr>
                        <tr><td>Logo</td><td><asp:FileUpload ID="OurClientLogo" runat="server" /></td></tr>
                        <tr><td>Description</td><td><textarea id="txtOurClientDesc" runat="server" rows="4" cols="40"></textarea></td></tr>
                        <tr>
                            <td></td>
                            <td>
                                <asp:Button ID="btnOurClient_Save" runat="server" Text="Save" ValidationGroup="OurClient" />
                                <asp:Button ID="btnOurClient_Cancel" runat="server" Text="Cancel" CausesValidation="False" />
                            </td>
                        </tr>
                    </table>
                    <asp:GridView ID="grdOurClient" runat="server" AutoGenerateColumns="False" AllowPaging="True" AllowSorting="True" PageSize="10" DataKeyNames="ClientID" EmptyDataText="No clients.">
                        <Columns>
                            <asp:BoundField DataField="Name" HeaderText="Client" SortExpression="Name" />
                            <asp:TemplateField HeaderText="Logo">
                                <ItemTemplate><asp:Literal ID="ltrImageURL" runat="server" /></ItemTemplate>
                            </asp:TemplateField>
                            <asp:BoundField DataField="CreatedDt" HeaderText="Created" SortExpression="CreatedDt" />
                            <asp:TemplateField>
                                <ItemTemplate>
                                    <asp:ImageButton ID="imgEdit" runat="server" ImageUrl="~/images/icon_edit.gif" AlternateText="Edit" CommandName="EditItem" CommandArgument='<%# Eval("ClientID") %>' CausesValidation="False" />
                                    <asp:ImageButton ID="imgDelete" runat="server" ImageUrl="~/images/icon_delete.gif" AlternateText="Delete" CommandName="DeleteItem" CommandArgument='<%# Eval("ClientID") %>' CausesValidation="False" OnClientClick="return confirm('Confirm Delete?');" />
                                </ItemTemplate>
                            </asp:TemplateField>
                        </Columns>
                    </asp:GridView>
                </ContentTemplate>
                <Triggers><asp:PostBackTrigger ControlID="btnOurClient_Save" /></Triggers>
            </asp:UpdatePanel>
        </ContentTemplate>
    </ajaxToolkit:TabPanel>

</ajaxToolkit:TabContainer>
</ContentTemplate>
</asp:UpdatePanel>
</asp:Content>
