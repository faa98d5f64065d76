<%@ Control Language="C#" AutoEventWireup="true" Inherits="UserControls_AppointmetQuickEdit" %>
<div id="pnlQuickEdit" style="display: none;">
    <fieldset>
        <legend>Shift</legend>
        <fieldset>
            <legend>Start</legend>
            <telerik:RadDateInput ID="dtStart" runat="server" DateFormat="dd/MM/yyyy HH:mm" DisplayDateFormat="dd/MM/yyyy HH:mm" />
            <div>
                <asp:RequiredFieldValidator ID="dtStartValidator" runat="server" ControlToValidate="dtStart" ErrorMessage="Start time missing" Display="Dynamic" ValidationGroup="quickEdit" />
                <asp:CustomValidator ID="startRoundHourValidator" runat="server" ControlToValidate="dtStart" ValidationGroup="quickEdit" ClientValidationFunction="validateAppTimes"
                    Display="Dynamic" ErrorMessage="Start time must be in 30 minutes interval (00 or 30)" />
            </div>
        </fieldset>
        <fieldset>
            <legend>End</legend>
            <telerik:RadDateInput ID="dtEnd" runat="server" DateFormat="dd/MM/yyyy HH:mm" DisplayDateFormat="dd/MM/yyyy HH:mm" />
            <div>
                <asp:RequiredFieldValidator ID="dtEndValidator" runat="server" ControlToValidate="dtEnd" ErrorMessage="End time missing" Display="Dynamic" ValidationGroup="quickEdit" />
                <asp:CustomValidator ID="endRoundHourValidator" runat="server" ControlToValidate="dtEnd" ValidationGroup="quickEdit" ClientValidationFunction="validateAppTimes"
                    Display="Dynamic" ErrorMessage="End time must be in 30 minutes interval (00 or 30)" />
            </div>
        </fieldset>
        <asp:CustomValidator runat="server" ValidationGroup="quickEdit" ClientValidationFunction="validateAppDates" ErrorMessage="Start time is earlier than end time" />
        <asp:Button ID="btnDoQuickEdit" runat="server" Text="Update" OnClientClick="QuickEditShift();return false;" CausesValidation="true" ValidationGroup="quickEdit" />
    </fieldset>
</div>
