<%@ Control Language="C#" AutoEventWireup="true" Inherits="DutyManagement" %>
<link href="../Style/BlueTable.css" rel="Stylesheet" />
<div style="padding-top: 5px" align="center">
    <asp:Label ID="lblNote" runat="server" SkinID="Note" EnableViewState="false" Text="Define the number of shifts per day for this duty and the users that can be assigned" />
    <table class="BlueTable" cellpadding="3" cellspacing="0">
        <tr><td>Duty name:</td><td><label id="lblDutyName" runat="server" class="Label"></label></td></tr>
        <tr><td>Description:</td><td><label id="lblDescription" runat="server" class="Label"></label></td></tr>
        <tr><td>Site:</td><td><asp:DropDownList ID="ddlSite" runat="server" SkinID="LargeDropDown" Width="280px" /></td></tr>
        <tr><td>Follow the sun:</td><td><asp:CheckBox ID="chkSunFollower" runat="server" /></td></tr>
        <tr><td>Time frames:</td>
            <td>
                <select id="ddlTimeFrames" runat="server" class="LargeDropDown" onchange="GenerateTimeFrameRows()">
                    <option value="0" selected="selected" disabled="disabled">Select TimeFrame Number</option>
                    <option value="1">1</option>
                    <option value="2">2</option>
                    <option value="3">3</option>
                    <option value="4">4</option>
                    <option value="5">5</option>
                </select>
                <asp:Panel ID="pnlTimeFrames" runat="server"></asp:Panel>
                <asp:Panel ID="pnlErrorTimeFrames" runat="server">
                    <asp:Label ID="lblErrorTimeFrames" runat="server" ForeColor="Red" />
                </asp:Panel>
            </td>
        </tr>
        <tr><td>Supervisors:</td><td><asp:ListBox ID="lbDutySupervisors" runat="server" Width="150px" Enabled="false" /></td></tr>
        <tr><td>User name:</td>
            <td>
                <input type="text" id="txtUserName" runat="server" class="LargeTextBox" />
                <input type="button" id="btnCheckName" runat="server" value="Check Name" class="BlueButton" onclick="GetUsersList()" />
                <asp:Label ID="lblSearchStatus" runat="server" />
            </td>
        </tr>
        <tr>
            <td colspan="2">
                <table>
                    <tr>
                        <td><asp:Label ID="lblSuggestedUserListBox" runat="server" Text="Possible Users" /><br />
                            <asp:ListBox ID="lbfoundUsers" runat="server" Width="200px" Rows="10" SelectionMode="Multiple" /></td>
                        <td>
                            <input type="button" id="btnAddUser" runat="server" class="BlueButton" value="Add" onclick="AddUserToDuty()" /><br />
                            <input type="button" id="btnRemoveUser" runat="server" class="BlueButton" value="Remove" onclick="RemoveUserFromDuty()" />
                        </td>
                        <td><asp:Label ID="lblExistedUserListBox" runat="server" Text="Users in Duty" /><br />
                            <asp:ListBox ID="lbExistedUsers" runat="server" Width="200px" Rows="10" SelectionMode="Multiple" /></td>
                    </tr>
                </table>
            </td>
        </tr>
        <tr>
            <td colspan="2" align="right">
                <input type="button" id="btnCancel" runat="server" class="BlueButtonFixWidth" value="Cancel" onserverclick="btnCancel_Click" />
                <img src="../Images/General/spacer.gif" alt="" width="5px" />
                <asp:Button ID="btnOk" runat="server" SkinID="BlueButtonWithFixWidth" Text="Ok" UseSubmitBehavior="false"
                    OnClientClick="UpdateDutyData();return false;" OnClick="btnOk_Click" />
            </td>
        </tr>
    </table>
    <input type="hidden" id="hiddenSearchValue" runat="server" value="" />
    <asp:ValidationSummary ID="validationSummary" runat="server" ShowSummary="false" ShowMessageBox="true"
        DisplayMode="BulletList" HeaderText="The following fields need attention:" />
</div>
