<%@ Page Inherits="Feedback" MasterPageFile="~/TeleMarket.master" %>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
    <asp:UpdatePanel ID="pnlClientFeedback" runat="server">
        <ContentTemplate>
            <h3>Feedback</h3>
            <p>Please give either your first and last name or your company name.</p>
            <table>
                <tr>
                    <td>First Name</td>
                    <td><asp:TextBox ID="txtFirstName" runat="server" MaxLength="50" /></td>
                </tr>
                <tr>
                    <td>Last Name</td>
                    <td><asp:TextBox ID="txtLastName" runat="server" MaxLength="50" /></td>
                </tr>
                <tr>
                    <td>Company Name</td>
                    <td><asp:TextBox ID="txtCompName" runat="server" MaxLength="100" /></td>
                </tr>
                <tr>
                    <td>Product</td>
                    <td>
                        <asp:DropDownList ID="ddlProduct" runat="server" />
                        <asp:RequiredFieldValidator ID="valReqProduct" runat="server" ControlToValidate="ddlProduct" InitialValue="0" ErrorMessage="Please select a product." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqProduct" runat="server" TargetControlID="valReqProduct" />
                    </td>
                </tr>
                <tr>
                    <td>Overall Rating</td>
                    <td>
                        <asp:DropDownList ID="ddlRating" runat="server"><asp:ListItem Value="0">--Select--</asp:ListItem><asp:ListItem Value="1">1 - Poor</asp:ListItem><asp:ListItem Value="2">2 - Fair</asp:ListItem><asp:ListItem Value="3">3 - Good</asp:ListItem><asp:ListItem Value="4">4 - Very Good</asp:ListItem><asp:ListItem Value="5">5 - Excellent</asp:ListItem></asp:DropDownList>
                        <asp:RequiredFieldValidator ID="valReqRating" runat="server" ControlToValidate="ddlRating" InitialValue="0" ErrorMessage="Please select a rating." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqRating" runat="server" TargetControlID="valReqRating" />
                    </td>
                </tr>
                <tr>
                    <td>Satisfaction</td>
                    <td><asp:DropDownList ID="ddlSatisfaction" runat="server"><asp:ListItem Value="0">--Select--</asp:ListItem><asp:ListItem Value="1">1 - Poor</asp:ListItem><asp:ListItem Value="2">2 - Fair</asp:ListItem><asp:ListItem Value="3">3 - Good</asp:ListItem><asp:ListItem Value="4">4 - Very Good</asp:ListItem><asp:ListItem Value="5">5 - Excellent</asp:ListItem></asp:DropDownList></td>
                </tr>
                <tr>
                    <td>Quality</td>
                    <td><asp:DropDownList ID="ddlQuality" runat="server"><asp:ListItem Value="0">--Select--</asp:ListItem><asp:ListItem Value="1">1 - Poor</asp:ListItem><asp:ListItem Value="2">2 - Fair</asp:ListItem><asp:ListItem Value="3">3 - Good</asp:ListItem><asp:ListItem Value="4">4 - Very Good</asp:ListItem><asp:ListItem Value="5">5 - Excellent</asp:ListItem></asp:DropDownList></td>
                </tr>
                <tr>
                    <td>Costs</td>
                    <td><asp:DropDownList ID="ddlCosts" runat="server"><asp:ListItem Value="0">--Select--</asp:ListItem><asp:ListItem Value="1">1 - Poor</asp:ListItem><asp:ListItem Value="2">2 - Fair</asp:ListItem><asp:ListItem Value="3">3 - Good</asp:ListItem><asp:ListItem Value="4">4 - Very Good</asp:ListItem><asp:ListItem Value="5">5 - Excellent</asp:ListItem></asp:DropDownList></td>
                </tr>
                <tr>
                    <td>Timely Delivery</td>
                    <td><asp:DropDownList ID="ddlDelivery" runat="server"><asp:ListItem Value="0">--Select--</asp:ListItem><asp:ListItem Value="1">1 - Poor</asp:ListItem><asp:ListItem Value="2">2 - Fair</asp:ListItem><asp:ListItem Value="3">3 - Good</asp:ListItem><asp:ListItem Value="4">4 - Very Good</asp:ListItem><asp:ListItem Value="5">5 - Excellent</asp:ListItem></asp:DropDownList></td>
                </tr>
                <tr>
                    <td>Country</td>
                    <td>
                        <asp:DropDownList ID="ddlCountry" runat="server" />
                        <asp:RequiredFieldValidator ID="valReqCountry" runat="server" ControlToValidate="ddlCountry" InitialValue="0" ErrorMessage="Please select a country." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqCountry" runat="server" TargetControlID="valReqCountry" />
                    </td>
                </tr>
                <tr>
                    <td>Comment</td>
                    <td><textarea id="txtComment" runat="server" rows="6" cols="50"></textarea></td>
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
