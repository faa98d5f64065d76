<%@ Control Language="C#" AutoEventWireup="true" Inherits="SummaryDutyView" %>
<%@ Register Assembly="Telerik.Web.UI" Namespace="Telerik.Web.UI" TagPrefix="telerik" %>
<link href="../Style/BlueTable.css" rel="Stylesheet" />
<link href="../Style/Grid.css" rel="stylesheet" type="text/css" />
<link rel="Stylesheet" href="../Style/RadCalendar.css" />
<div style="padding-top: 5px" align="center">
    <asp:Label ID="lblNote" runat="server" SkinID="Note" EnableViewState="false" Text="Select the time frame to view assigned users"></asp:Label>
                            <telerik:RadDateTimePicker ID="txtStartDateTime" runat="server" SkinID="Web20" Font-Names="Arial,Verdana,Tahoma"
                                CssClass="RadCalendar_Office2007 RadPicker_Office2007" EnableEmbeddedBaseStylesheet="false"
                                EnableAjaxSkinRendering="false" EnableEmbeddedSkins="false" Culture="en-GB">
                                <DateInput DisplayDateFormat="dd/MM/yyyy HH:mm"></DateInput>
                                <TimeView Columns="6" Interval="00:30:00" Culture="en-GB"></TimeView>
                                <Calendar ShowRowHeaders="false" FirstDayOfWeek="Sunday"></Calendar>
                            </telerik:RadDateTimePicker>
                            <div style="width: 100px;">
                                <asp:RequiredFieldValidator runat="server" Font-Size="11px" Font-Names="Tahoma" ID="txtStartDateTimeValidator"
                                    ControlToValidate="txtStartDateTime" ErrorMessage="Please select start date and time"
                                    Display="Dynamic" ValidationGroup="summaryValidation"></asp:RequiredFieldValidator>
                            <telerik:RadDateTimePicker ID="txtEndDateTime" runat="server" Font-Names="Arial,Verdana,Tahoma"
                                CssClass="RadCalendar_Office2007 RadPicker_Office2007" EnableEmbeddedBaseStylesheet="false"
                                EnableAjaxSkinRendering="false" EnableEmbeddedSkins="false" Culture="en-GB">
                                <DateInput DisplayDateFormat="dd/MM/yyyy HH:mm"></DateInput>
                                <TimeView Columns="6" Interval="00:30:00" Culture="en-GB"></TimeView>
                                <Calendar ShowRowHeaders="false" FirstDayOfWeek="Sunday"></Calendar>
                            </telerik:RadDateTimePicker>
                            <div style="width: 100px;">
                                <asp:RequiredFieldValidator runat="server" Font-Size="11px" Font-Names="Tahoma" ID="txtEndDateTimeValidator"
                                    ControlToValidate="txtEndDateTime" ErrorMessage="Please select end date and time"
                                    Display="Dynamic" ValidationGroup="summaryValidation"></asp:RequiredFieldValidator>
                <asp:CustomValidator ID="dateCompareValidator" runat="server" Font-Size="11px" Font-Names="Tahoma"
                    ValidationGroup="summaryValidation" ClientValidationFunction="validateViewDates"
                    ErrorMessage="Start time is earlier than end time" Display="Dynamic"></asp:CustomValidator>        
                <asp:Label ID="lblMessage" runat="server" SkinID="Notification"></asp:Label>
                    <asp:Repeater ID="repDutyDetails" runat="server" OnLoad="repDutyDetails_Load">
                    <HeaderTemplate></HeaderTemplate>
                    <ItemTemplate>
                        <tr class="GridViewRowStyle Toggler">
                            <td>
                                <asp:Label ID="lblDutyName" runat="server" Text='<%# Eval("DutyName") %>'></asp:Label>
                            </td>
                            <td>
                                <asp:Label ID="lblStartDate" runat="server" Text='<%# SummaryDutyView.getLocalDate(Eval("StartTime")) %>'></asp:Label>
                            </td>
                            <td>
                                <asp:Label ID="lblStartTime" runat="server" Text='<%# SummaryDutyView.getLocalHour(Eval("StartTime")) %>'></asp:Label>
                            </td>
                            <td>
                                <asp:Label ID="lblEndDate" runat="server" Text='<%# SummaryDutyView.getLocalDate(Eval("EndTime")) %>'></asp:Label>
                            </td>
                            <td>
                                <asp:Label ID="lblEndTime" runat="server" Text='<%# SummaryDutyView.getLocalHour(Eval("EndTime")) %>'></asp:Label>
                            </td>
                            <td>
                                <asp:Label ID="lblUserFullName" runat="server" Text='<%# Eval("UserFullName") %>'></asp:Label>
                            </td>
                            <td>
                                <asp:Label ID="lblUserLevel" runat="server" Text='<%# Eval("UserLevel") %>'></asp:Label>
                            </td>
                            <td colspan="4" id="expandDetails" class='<%# SummaryDutyView.ClassByUserLevel(Eval("UserLevel")) %>'
                                onmouseover="style.cursor = 'pointer'" onmouseout="style.cursor = 'default'">
                                Click here for Level
                                <%# Eval("UserLevel") %>
                                contact details
                            </td>
                            <td class="Hide">
                                <asp:Label ID="lblEmpNum" runat="server" Text='<%# Eval("EmployeeNumber") %>'></asp:Label>
                            </td>
                            <td class="Hide">
                                <asp:Label ID="lblMobileNumber" runat="server" Text='<%# Eval("MobilePhoneNumber") %>'></asp:Label>
                            </td>
                            <td class="Hide">
                                <asp:Label ID="lblHomeNumber" runat="server" Text='<%# Eval("HomePhoneNumber") %>'></asp:Label>
                            </td>
                            <td class="Hide">
                                <asp:Label ID="lblEmail" runat="server" Text='<%# Eval("Email") %>'></asp:Label>
                            </td>
                        </tr>
                    </ItemTemplate>
                    <FooterTemplate>
                        </table>
                    </FooterTemplate>
                    </asp:Repeater>
                <asp:Panel ID="pnlPaging" runat="server" Width="100%" CssClass="PagingPanel">
                    <table cellpadding="0" cellspacing="0" border="0">
                        <tr>
                            <td width="15%">
                                <asp:LinkButton ID="lnkPrev" runat="server" Text="Prev" CssClass="Label" OnClick="lnkPrev_Click"></asp:LinkButton>&nbsp;
                            </td>
                            <td width="70%" align="center">
                                <asp:Label ID="lblPages" runat="server"></asp:Label>
                            </td>
                            <td width="15%">
                                <asp:LinkButton ID="lnkNext" runat="server" Text="Next" CssClass="Label" OnClick="lnkNext_Click"></asp:LinkButton>&nbsp;
                            </td>
                        </tr>
                    </table>
                </asp:Panel>
                <input id="btnCancel" runat="server" type="button" value="Cancel" class="BlueButton" causesvalidation="false" onserverclick="btnCancel_Click" />
                <asp:Button ID="btnSearch" runat="server" SkinID="BlueButtonWithFixWidth" ToolTip="Search" Text="Search"
                    TabIndex="2" UseSubmitBehavior="false" OnClientClick="SummaryDutySubmit();return false;"
                    ValidationGroup="summaryValidation" OnClick="btnSearch_Click" />
