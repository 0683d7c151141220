<%@ Page Inherits="Appointment" MasterPageFile="~/TeleMarket.master" %>
<asp:Content ID="Content1" ContentPlaceHolderID="CenterContent" runat="server">
    <asp:UpdatePanel ID="pnlAppointment" runat="server">
        <ContentTemplate>
            <h3>Appointment</h3>
            <table>
                <tr>
                    <td>Subject</td>
                    <td>
                        <asp:TextBox ID="txtSubject" runat="server" MaxLength="100" />
                        <asp:RequiredFieldValidator ID="valReqSubject" runat="server" ControlToValidate="txtSubject" ErrorMessage="Please enter the subject." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqSubject" runat="server" TargetControlID="valReqSubject" />
                    </td>
                </tr>
                <tr><td>Description</td><td><textarea id="txtDescription" runat="server" rows="4" cols="50"></textarea></td></tr>
                <tr>
                    <td>Date (yyyy-MM-dd) and Time</td>
                    <td>
                        <input type="text" name="AppointmentDate" id="AppointmentDate" />
                        <asp:DropDownList ID="ddlHour" runat="server"><asp:ListItem>00</asp:ListItem><asp:ListItem>01</asp:ListItem><asp:ListItem>02</asp:ListItem><asp:ListItem>03</asp:ListItem><asp:ListItem>04</asp:ListItem><asp:ListItem>05</asp:ListItem><asp:ListItem>06</asp:ListItem><asp:ListItem>07</asp:ListItem><asp:ListItem>08</asp:ListItem><asp:ListItem>09</asp:ListItem><asp:ListItem>10</asp:ListItem><asp:ListItem>11</asp:ListItem><asp:ListItem>12</asp:ListItem><asp:ListItem>13</asp:ListItem><asp:ListItem>14</asp:ListItem><asp:ListItem>15</asp:ListItem><asp:ListItem>16</asp:ListItem><asp:ListItem>17</asp:ListItem><asp:ListItem>18</asp:ListItem><asp:ListItem>19</asp:ListItem><asp:ListItem>20</asp:ListItem><asp:ListItem>21</asp:ListItem><asp:ListItem>22</asp:ListItem><asp:ListItem>23</asp:ListItem></asp:DropDownList> :
                        <asp:DropDownList ID="ddlMinute" runat="server"><asp:ListItem>00</asp:ListItem><asp:ListItem>15</asp:ListItem><asp:ListItem>30</asp:ListItem><asp:ListItem>45</asp:ListItem></asp:DropDownList>
                        <asp:CustomValidator ID="valCustMins" runat="server" ControlToValidate="ddlMinute" OnServerValidate="ValdateAppointmentTime" ErrorMessage="Please choose an appointment time other than 00:00." Display="Dynamic">*</asp:CustomValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valCustMins" runat="server" TargetControlID="valCustMins" />
                    </td>
                </tr>
                <tr>
                    <td>Operator</td>
                    <td>
                        <asp:DropDownList ID="ddlOperator" runat="server" />
                        <asp:RequiredFieldValidator ID="valReqUser" runat="server" ControlToValidate="ddlOperator" InitialValue="0" ErrorMessage="Please select the operator." Display="Dynamic">*</asp:RequiredFieldValidator>
                        <ajaxToolkit:ValidatorCalloutExtender ID="Ext_valReqUser" runat="server" TargetControlID="valReqUser" />
                    </td>
                </tr>
                <tr>
                    <td></td>
                    <td>
                        <asp:Button ID="btnSubmit" runat="server" Text="Submit" />
                        <asp:Button ID="btnQuotation" runat="server" Text="Quotation" CausesValidation="False" />
                    </td>
                </tr>
            </table>
            <asp:GridView ID="gMain" runat="server" AutoGenerateColumns="False" AllowPaging="True" AllowSorting="True" PageSize="10" EmptyDataText="No appointments yet." Width="100%">
                <Columns>
                    <asp:TemplateField HeaderText="Client" SortExpression="ClientID">
                        <ItemTemplate><asp:Literal ID="ltrClient" runat="server" /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:BoundField DataField="Subject" HeaderText="Subject" SortExpression="Subject" />
                    <asp:TemplateField HeaderText="Date" SortExpression="AppDate">
                        <ItemTemplate><asp:Literal ID="ltrAppDate" runat="server" /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Operator" SortExpression="OperatorID">
                        <ItemTemplate><asp:Literal ID="ltrOperator" runat="server" /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Status" SortExpression="AppConform">
                        <ItemTemplate><asp:Literal ID="ltrStatus" runat="server" /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Created By" SortExpression="CreatedBy">
                        <ItemTemplate><asp:Literal ID="ltrCreatedBy" runat="server" /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField>
                        <ItemTemplate>
                            <asp:ImageButton ID="imgAccept" runat="server" ImageUrl="~/images/icon_accept.gif" AlternateText="Accept" CommandName="AcceptItem" CommandArgument='<%# Eval("AppointmentID") %>' CausesValidation="False" />
                            <asp:ImageButton ID="imgDecline" runat="server" ImageUrl="~/images/icon_decline.gif" AlternateText="Decline" CommandName="DeclineItem" CommandArgument='<%# Eval("AppointmentID") %>' CausesValidation="False" />
                        </ItemTemplate>
                    </asp:TemplateField>
                </Columns>
            </asp:GridView>
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
