<%@ Page Inherits="ServiceList" MasterPageFile="~/TeleMarket.master" %>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
    <asp:UpdatePanel ID="pnlServiceList" runat="server">
        <Triggers>
            <asp:PostBackTrigger ControlID="btnSave" />
        </Triggers>
        <ContentTemplate>
            <h3>Services</h3>
            <table>
                <tr>
                    <td>Name</td>
                    <td>
                        <asp:TextBox ID="txtName" runat="server" MaxLength="100" />
                        <asp:RequiredFieldValidator ID="valReqName" runat="server" ControlToValidate="txtName" ErrorMessage="Please enter the service name." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqName" runat="server" TargetControlID="valReqName" />
                    </td>
                </tr>
                <tr>
                    <td>Title</td>
                    <td><asp:TextBox ID="txtSubTitle" runat="server" MaxLength="200" /></td>
                </tr>
                <tr>
                    <td>Description</td>
                    <td><textarea id="txtDescription" runat="server" rows="6" cols="50"></textarea></td>
                </tr>
                <tr>
                    <td>Image</td>
                    <td><asp:FileUpload ID="ServicePhoto" runat="server" /></td>
                </tr>
                <tr>
                    <td></td>
                    <td>
                        <asp:Button ID="btnSave" runat="server" Text="Save" />
                        <asp:Button ID="btnCancel" runat="server" Text="Cancel" CausesValidation="false" />
                    </td>
                </tr>
            </table>
            <asp:GridView ID="gMain" runat="server" AutoGenerateColumns="false" AllowPaging="true" AllowSorting="true" PageSize="10" Width="100%" EmptyDataText="No services.">
                <Columns>
                    <asp:TemplateField HeaderText="Image">
                        <ItemTemplate><asp:Literal ID="ltrImageURL" runat="server" /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:BoundField DataField="Name" HeaderText="Name" SortExpression="Name" />
                    <asp:BoundField DataField="Title" HeaderText="Title" SortExpression="Title" />
                    <asp:TemplateField HeaderText="Edit">
                        <ItemTemplate><asp:ImageButton ID="imgEdit" runat="server" ImageUrl="~/images/icon_edit.gif" AlternateText="Edit" CausesValidation="false" CommandName="EditItem" CommandArgument='<%# Eval("ServiceID") %>' /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Delete">
                        <ItemTemplate><asp:ImageButton ID="imgDelete" runat="server" ImageUrl="~/images/icon_delete.gif" AlternateText="Delete" CausesValidation="false" CommandName="DeleteItem" CommandArgument='<%# Eval("ServiceID") %>' /></ItemTemplate>
                    </asp:TemplateField>
                </Columns>
            </asp:GridView>
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
