<%@ Control Language="C#" AutoEventWireup="true" Inherits="ShiftAssignment" %>
<asp:ScriptManagerProxy ID="smProxyShiftAssignment" runat="server">
    <Scripts>
        <asp:ScriptReference Path="~/Scripts/ShiftAssignment.js" />
    </Scripts>
</asp:ScriptManagerProxy>
<link rel="Stylesheet" href="../Style/BlueTable.css" />
<div style="padding-top: 5px; font-family: Tahoma; font-size: 11px;" align="center" id="mainShiftAssignment">
    <asp:Label ID="lblNote" runat="server" SkinID="Note" EnableViewState="false" Text="Select a user and the required time frame for bulk assignment/removal." />
    <table class="BlueTable" cellpadding="3" cellspacing="0">
        <tr><td colspan="2"><asp:Label ID="lblHeader" runat="server" SkinID="Header" Text="Range Assignment / Removal" /></td></tr>
        <tr><td colspan="2">
            <asp:RadioButtonList ID="rblActionType" runat="server">
                <asp:ListItem Text="Add Assignments" Value="add" Selected="True" />
                <asp:ListItem Text="Remove Assignments" Value="del" />
            </asp:RadioButtonList>
        </td></tr>
        <tr><td>User:</td><td>
            <asp:DropDownList ID="ddlUsers" runat="server" />
            <asp:RequiredFieldValidator ID="ddlUserValidator" runat="server" ControlToValidate="ddlUsers" ErrorMessage="Please select a user" Display="Dynamic" ValidationGroup="assignmentValidation" />
        </td></tr>
        <tr><td>Level:</td><td>
            <asp:DropDownList ID="ddlUserLevel" runat="server">
                <asp:ListItem Text="Level 1" Value="1" /><asp:ListItem Text="Level 2" Value="2" /><asp:ListItem Text="Level 3" Value="3" />
                <asp:ListItem Text="Level 4" Value="4" /><asp:ListItem Text="Level 5" Value="5" /><asp:ListItem Text="Level 6" Value="6" />
                <asp:ListItem Text="Level 7" Value="7" /><asp:ListItem Text="Level 8" Value="8" /><asp:ListItem Text="Level 9" Value="9" />
                <asp:ListItem Text="Level 10" Value="10" /><asp:ListItem Text="Level 11" Value="11" /><asp:ListItem Text="Level 12" Value="12" />
                <asp:ListItem Text="Level 13" Value="13" /><asp:ListItem Text="Level 14" Value="14" /><asp:ListItem Text="Level 15" Value="15" />
                <asp:ListItem Text="Level 16" Value="16" /><asp:ListItem Text="Level 17" Value="17" /><asp:ListItem Text="Level 18" Value="18" />
                <asp:ListItem Text="Level 19" Value="19" /><asp:ListItem Text="Level 20" Value="20" />
            </asp:DropDownList>
        </td></tr>
        <tr><td>From:</td><td>
            <telerik:RadDatePicker ID="txtStartDate" runat="server" />
            <asp:RequiredFieldValidator ID="txtStartDateValidator" runat="server" ControlToValidate="txtStartDate" ErrorMessage="Please select a start date" Display="Dynamic" ValidationGroup="assignmentValidation" />
        </td></tr>
        <tr><td>To:</td><td>
            <telerik:RadDatePicker ID="txtEndDate" runat="server" />
            <asp:RequiredFieldValidator ID="txtEndDateValidator" runat="server" ControlToValidate="txtEndDate" ErrorMessage="Please select an end date" Display="Dynamic" ValidationGroup="assignmentValidation" />
            <asp:CompareValidator ID="CompareDatesValidator" runat="server" ControlToValidate="txtEndDate" ControlToCompare="txtStartDate"
                Operator="GreaterThanEqual" Type="Date" ErrorMessage="The end date must not be before the start date" Display="Dynamic" ValidationGroup="assignmentValidation" />
        </td></tr>
        <tr valign="top">
            <td>
                <fieldset><legend>Shifts</legend>
                <asp:Repeater ID="repShifts" runat="server">
                    <ItemTemplate>
                        <div>
                            <asp:CheckBox ID="chkShiftInclude" runat="server" Checked="true" />
                            <asp:Label ID="lblShiftStart" runat="server" Text='<%# Eval("StartTime") %>' />
                            -
                            <asp:Label ID="lblShiftEnd" runat="server" Text='<%# Eval("EndTime") %>' />
                        </div>
                    </ItemTemplate>
                </asp:Repeater>
                <asp:CustomValidator ID="shiftsSelectionValidator" runat="server" ControlToValidate="ddlUserLevel" ErrorMessage="Please select at least one shift"
                    Display="Dynamic" ClientValidationFunction="validateShifts" ValidationGroup="assignmentValidation" />
                </fieldset>
            </td>
            <td>
                <fieldset><legend>Days</legend>
                <asp:CheckBoxList ID="cblDaysOfWeek" runat="server" Width="100px">
                    <asp:ListItem Text="Monday" Value="1" Selected="True" />
                    <asp:ListItem Text="Tuesday" Value="2" Selected="True" />
                    <asp:ListItem Text="Wednesday" Value="3" Selected="True" />
                    <asp:ListItem Text="Thursday" Value="4" Selected="True" />
                    <asp:ListItem Text="Friday" Value="5" Selected="True" />
                    <asp:ListItem Text="Saturday" Value="6" Selected="True" />
                    <asp:ListItem Text="Sunday" Value="0" Selected="True" />
                </asp:CheckBoxList>
                <asp:CustomValidator ID="daysSelectionValidator" runat="server" ControlToValidate="ddlUserLevel" ErrorMessage="Please select at least one day"
                    Display="Dynamic" ClientValidationFunction="validateDays" ValidationGroup="assignmentValidation" />
                </fieldset>
            </td>
        </tr>
        <tr><td colspan="2" align="right">
            <input type="button" id="btnCancel" runat="server" class="BlueButtonFixWidth" value="Cancel" onserverclick="btnCancel_Click" />
            <img src="../Images/General/spacer.gif" alt="" width="5px" />
            <asp:Button ID="btnOk" runat="server" SkinID="BlueButtonWithFixWidth" Text="Ok" UseSubmitBehavior="false" ValidationGroup="assignmentValidation"
                OnClientClick="ShiftAssignmentSubmit();return false;" OnClick="btnOk_Click" />
        </td></tr>
    </table>
</div>
