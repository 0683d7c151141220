<%@ Page Inherits="SendMail" MasterPageFile="~/TeleMarket.master" %>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
    <asp:UpdatePanel ID="pnlMail" runat="server">
        <ContentTemplate>
            <table width="100%">
                <tr>
                    <td valign="top" width="25%">
                        <h3>Drafts</h3>
                        <asp:TreeView ID="treeMain" runat="server" />
                    </td>
                    <td valign="top">
                        <h3>Send Mail</h3>
                        <table>
                            <tr>
                                <td>To</td>
                                <td>
                                    <asp:TextBox ID="txtTo" runat="server" Columns="60" />
                                    <asp:RequiredFieldValidator ID="valReqTo" runat="server" ControlToValidate="txtTo" ErrorMessage="Please enter the recipient's e-mail." Display="Dynamic">*</asp:RequiredFieldValidator>
                                    <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqTo" runat="server" TargetControlID="valReqTo" />
                                </td>
                            </tr>
                            <tr>
                                <td>CC</td>
                                <td><textarea id="txtCC" runat="server" cols="60" rows="2"></textarea></td>
                            </tr>
                            <tr>
                                <td>BCC</td>
                                <td><textarea id="txtBCC" runat="server" cols="60" rows="2"></textarea></td>
                            </tr>
                            <tr>
                                <td>Subject</td>
                                <td>
                                    <asp:TextBox ID="txtSubject" runat="server" Columns="60" MaxLength="255" />
                                    <asp:RequiredFieldValidator ID="valReqSubject" runat="server" ControlToValidate="txtSubject" ErrorMessage="Please enter the subject." Display="Dynamic">*</asp:RequiredFieldValidator>
                                    <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqSubject" runat="server" TargetControlID="valReqSubject" />
                                </td>
                            </tr>
                            <tr>
                                <td>Attachments</td>
                                <td>
                                    <asp:FileUpload ID="attachFile" runat="server" /><br />
                                    <asp:FileUpload ID="attachFile1" runat="server" /><br />
                                    <asp:FileUpload ID="attachFile2" runat="server" /><br />
                                    <asp:FileUpload ID="attachFile3" runat="server" /><br />
                                    <asp:FileUpload ID="attachFile4" runat="server" />
                                </td>
                            </tr>
                            <tr>
                                <td>Body</td>
                                <td>
                                    <cc1:HtmlEditor ID="Editor" runat="server" Columns="60" Rows="12" />
                                </td>
                            </tr>
                            <tr>
                                <td>Sender</td>
                                <td>
                                    <asp:TextBox ID="txtSender" runat="server" Columns="60" MaxLength="100" />
                                    <asp:RequiredFieldValidator ID="valReqSender" runat="server" ControlToValidate="txtSender" ErrorMessage="Please enter the sender's e-mail." Display="Dynamic">*</asp:RequiredFieldValidator>
                                    <asp:RegularExpressionValidator ID="RegEmail" runat="server" ControlToValidate="txtSender" ErrorMessage="Please enter a valid e-mail." Display="Dynamic" ValidationExpression="\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*">*</asp:RegularExpressionValidator>
                                    <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqSender" runat="server" TargetControlID="valReqSender" />
                                    <ajaxToolkit:ValidatorCalloutExtender ID="Ext_RegEmail" runat="server" TargetControlID="RegEmail" />
                                </td>
                            </tr>
                            <tr>
                                <td>Format</td>
                                <td>
                                    <asp:RadioButtonList ID="rbHTML" runat="server" RepeatDirection="Horizontal">
                                        <asp:ListItem Value="0" Text="Text" Selected="True" />
                                        <asp:ListItem Value="1" Text="HTML" />
                                    </asp:RadioButtonList>
                                </td>
                            </tr>
                            <tr>
                                <td></td>
                                <td>
                                    <asp:Button ID="btnSubmit" runat="server" Text="Send" />
                                    <asp:Button ID="btnSave" runat="server" Text="Save" />
                                </td>
                            </tr>
                        </table>
                    </td>
                </tr>
            </table>
        </ContentTemplate>
        <Triggers>
            <%-- Files are posted only by a full postback. --%>
            <asp:PostBackTrigger ControlID="btnSubmit" />
        </Triggers>
    </asp:UpdatePanel>
</asp:Content>
