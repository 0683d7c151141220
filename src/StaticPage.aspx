<%@ Page Inherits="StaticPage" MasterPageFile="~/TeleMarket.master" %>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
    <asp:UpdatePanel ID="pnlResources" runat="server">
        <Triggers>
            <asp:PostBackTrigger ControlID="btnSubmit" />
        </Triggers>
        <ContentTemplate>
            <h3>Content Management</h3>
            <p><asp:Literal ID="ltrDemo" runat="server" /></p>
            <table width="100%">
                <tr>
                    <td valign="top" width="20%">
                        <asp:Button ID="btnAdd" runat="server" Text="Add Page" CausesValidation="false" />
                        <asp:TreeView ID="treeMain" runat="server" />
                    </td>
                    <td valign="top">
                        <table>
                            <tr>
                                <td>Page Name</td>
                                <td><asp:TextBox ID="txtPageName" runat="server" MaxLength="100" /></td>
                            </tr>
                            <tr>
                                <td valign="top">Text</td>
                                <td><cc1:HtmlEditor ID="Editor" runat="server" Columns="60" Rows="12" /></td>
                            </tr>
                            <tr>
                                <td>Icon</td>
                                <td>
                                    <asp:FileUpload ID="PageIcon" runat="server" />
                                    <asp:RegularExpressionValidator ID="valUpImgFile" runat="server" ControlToValidate="PageIcon" ErrorMessage="Please choose an image file (jpg, jpeg, gif, png)." Display="Dynamic" ValidationExpression="^.+\.([jJ][pP][gG]|[jJ][pP][eE][gG]|[gG][iI][fF]|[pP][nN][gG])$">*</asp:RegularExpressionValidator>
                                    <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valUpImgFile" runat="server" TargetControlID="valUpImgFile" />
                                    <asp:Literal ID="ltrIcon" runat="server" />
                                </td>
                            </tr>
                            <tr>
                                <td>Icon Size</td>
                                <td>
                                    <asp:DropDownList ID="ddlIconSize" runat="server">
                                        <asp:ListItem>16x16</asp:ListItem>
                                        <asp:ListItem>24x24</asp:ListItem>
                                        <asp:ListItem>48x48</asp:ListItem>
                                    </asp:DropDownList>
                                </td>
                            </tr>
                            <tr>
                                <td></td>
                                <td>
                                    <asp:Button ID="btnSubmit" runat="server" Text="Save" />
                                    <asp:Button ID="btnCancel" runat="server" Text="Cancel" CausesValidation="false" />
                                </td>
                            </tr>
                        </table>
                    </td>
                </tr>
            </table>
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
