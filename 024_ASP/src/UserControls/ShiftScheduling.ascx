<%@ Control Language="C#" AutoEventWireup="true" Inherits="ShiftScheduling" %>
<%@ Register Assembly="Telerik.Web.UI" Namespace="Telerik.Web.UI" TagPrefix="telerik" %>
<%@ Register Assembly="Syncfusion.Tools.Web" Namespace="Syncfusion.Web.UI.WebControls.Shared" TagPrefix="syncfusion" %>
<%@ Register Assembly="LorlanoNet" Namespace="Lorlano.Net" TagPrefix="lorlano" %>
<%@ Register Src="~/UserControls/Toolbars/SchedulerTypes.ascx" TagName="SchedulerTypes" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/Toolbars/SchedulerActions.ascx" TagName="SchedulerActions" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/AppointmetQuickEdit.ascx" TagName="AppointmetQuickEdit" TagPrefix="uc" %>
<asp:ScriptManagerProxy ID="smProxyScheduler" runat="server">
    <Scripts>
        <asp:ScriptReference Path="~/Scripts/RadScheduler.js" />
    </Scripts>
</asp:ScriptManagerProxy>

<lorlano:StateBag ID="sbSched" runat="server" StateID="schedState" />
<div id="Container" runat="server">

<table cellpadding="0" cellspacing="0" width="100%" border="0" id="schedulingContainer" style="height:500px" >
<tr class="BlueTopBarContainer">
    <td>
    <div id="tbTop1">
    <asp:Panel ID="pnlSchedulerType" runat="server" Width="190px">
        <uc:SchedulerTypes ID="tbSchedulerType" runat="server" />
        </asp:Panel>
          </div>
    <div id="tbTop2">
        <asp:Panel ID="pnlUserModification" runat="server" Width="380px">
            <uc:SchedulerActions ID="tbSchedulerAction" runat="server" />
      </asp:Panel>
    </div>
    
    <div id="tbTop3">
    <asp:Panel ID="pnlUserModification2" runat="server">
        <asp:DropDownList ID="ddlUsers" runat="server" CssClass="DropDown" />
        <asp:Label ID="lblSiteDetails" runat="server" CssClass="Label" />
     </asp:Panel>
    </div>
    
    
    <div id="tbTop4">
    <asp:DropDownList ID="ddlUserLevel" runat="server" AutoPostBack="true" EnableViewState="true"
        CssClass="DropDown" OnSelectedIndexChanged="ddlUserLevel_SelectedIndexChanged">
        <asp:ListItem Text="Level 1" Value="1" />
        <asp:ListItem Text="Level 2" Value="2" />
        <asp:ListItem Text="Level 3" Value="3" />
        <asp:ListItem Text="Level 4" Value="4" />
        <asp:ListItem Text="Level 5" Value="5" />
        <asp:ListItem Text="Level 6" Value="6" />
        <asp:ListItem Text="Level 7" Value="7" />
        <asp:ListItem Text="Level 8" Value="8" />
        <asp:ListItem Text="Level 9" Value="9" />
        <asp:ListItem Text="Level 10" Value="10" />
        <asp:ListItem Text="Level 11" Value="11" />
        <asp:ListItem Text="Level 12" Value="12" />
        <asp:ListItem Text="Level 13" Value="13" />
        <asp:ListItem Text="Level 14" Value="14" />
        <asp:ListItem Text="Level 15" Value="15" />
        <asp:ListItem Text="Level 16" Value="16" />
        <asp:ListItem Text="Level 17" Value="17" />
        <asp:ListItem Text="Level 18" Value="18" />
        <asp:ListItem Text="Level 19" Value="19" />
        <asp:ListItem Text="Level 20" Value="20" />
    </asp:DropDownList>
    </div>
    </td>
</tr>
    
<tr valign="top" >
    <td>
            <asp:Panel ID="pnlSched" runat="server" Width="100%" BorderColor="Red">
    <table cellpadding="0" cellspacing="0" width="100%"><tr><td style="vertical-align:top"><div><div>
    <asp:Label ID="lblFromDate" runat="server" /> -
    <asp:Label ID="lblToDate" runat="server" />
        </div>            
        <div style="width:100%">
        <telerik:RadCalendar ID="RadCalendar1" runat="server" Font-Names="Arial,Verdana,Tahoma"
            EnableEmbeddedBaseStylesheet="False" ForeColor="Black" Style="border-color: #ececec"
            AutoPostBack="true" EnableMultiSelect="true" FirstDayOfWeek="Sunday"
            CssClass="RadCalendar_Office2007 MainCalendar" ShowRowHeaders="false"
            UseColumnHeadersAsSelectors="false" UseRowHeadersAsSelectors="false"
            EnableAjaxSkinRendering="False" EnableEmbeddedSkins="false"
            EnableMonthYearFastNavigation="False" EnableNavigationAnimation="true" FastNavigationStep="1"
            OnSelectionChanged="RadCalendar1_SelectionChanged" OnDefaultViewChanged="RadCalendar1_DefaultViewChanged">
            <SpecialDays>
                <telerik:RadCalendarDay Repeatable="Today" ItemStyle-CssClass="rcToday" />
            </SpecialDays>
            <ClientEvents OnDateClick="onDateClick" />
        </telerik:RadCalendar>
        </div>
        <div id="NavPanel">
        <ul>
        <li>
        <asp:LinkButton ID="lnkPrevPeriod" runat="server" CssClass="prevPeriod" OnClick="lnkPrevPeriod_Click">
            <div class="outter">
                <div class="inner">
                    
<span>Previous</span>
 
                    </div></div>

                    
             </asp:LinkButton>
        </li>
        <li>
        <asp:LinkButton ID="lnkNextPeriod" runat="server" CssClass="nextPeriod" OnClick="lnkNextPeriod_Click" OnPreRender="lnkNextPeriod_PreRender">
            
<div class="outter">
<div class="inner">
                    
<span>Next</span></div> </div> </asp:LinkButton>        
        </li>
        </ul>
        
        </div>
        
        <uc:AppointmetQuickEdit ID="appointmentQuickEdit" runat="server" />
        
        </div>
        </td>
        <td style="overflow:auto; width:100%; vertical-align:top;" id="schedCell">
        <telerik:RadScheduler ID="RadScheduler1" runat="server" DisplayDeleteConfirmation="false"
            EnableAdvancedForm="false" EnableRecurrenceSupport="false" EnableTheming="false"
            Height="500px" HoursPanelTimeFormat="HH:mm" NumberOfHoveredRows="1" ShowAllDayRow="false"
            ShowFooter="false" ShowFullTime="true" CssClass="RadScheduler_Web20" style="top: 0px; left: 0px"
            TimeLabelRowSpan="1" Width="100%" AllowDelete="false" AllowInsert="false"
            OnClientTimeSlotClick="onClientTimeSlotClick" StartEditingInAdvancedForm="false"
            MonthVisibleAppointmentsPerDay="20" RowHeaderWidth="50px" ShowResourceHeaders="false"
            ShowViewTabs="false" EnableEmbeddedSkins="false" Skin="Web20" EnableDatePicker="false"
            ShowHeader="false" ShowNavigationPane="false" OnClientAppointmentClick="onClientAppointmentClick"
            DataEndField="End" DataKeyField="ID" DataSourceID="ShiftAssignmentDataSource"
            DataStartField="Start" DataSubjectField="Subject" ShowMonthlyColumnHeader="false"
            MonthView-HeaderDateFormat="MMM D" StartInFullTime="true" ValidationGroup="RadScheduler1"
            WorkDayEndTime="00:00:00" WorkDayStartTime="00:00:00" EnableViewState="false"
            OnClientAppointmentResizeStart="onClientAppointmentResizeStart"
            OnClientAppointmentMoveStart="onClientAppointmentMoveStart"
            OnClientAppointmentEditing="onClientAppointmentEditing"
            WeekView-ColumnHeaderDateFormat="ddd, MMM d"
            OnAppointmentUpdate="RadScheduler1_AppointmentUpdate"
            OnAppointmentDataBound="RadScheduler1_AppointmentDataBound"
            OnAppointmentInsert="RadScheduler1_AppointmentInsert"
            OnPreRender="RadScheduler1_PreRender"
            OnNavigationCommand="RadScheduler1_NavigationCommand"
            OnTimeSlotCreated="RadScheduler1_TimeSlotCreated">
            <MonthView AdaptiveRowHeight="false" ReadOnly="true" ShowResourceHeaders="false" VisibleAppointmentsPerDay="10" />
            <WeekView ColumnHeaderDateFormat="ddd, MMM d" />
        </telerik:RadScheduler>
            <asp:ObjectDataSource ID="ShiftAssignmentDataSource" runat="server"
                DeleteMethod="DeleteAppointment" InsertMethod="InsertAppointment" SelectMethod="AllData"
                TypeName="ShiftAssignmentList" UpdateMethod="UpdateAppointment"
                OnSelected="ShiftAssignmentDataSource_Selected" OnSelecting="ShiftAssignmentDataSource_Selecting"
                OnUpdated="ShiftAssignmentDataSource_Updated" OnUpdating="ShiftAssignmentDataSource_Updating">
                <DeleteParameters>
                    <asp:Parameter Name="id" Type="Int32" />
                    <asp:Parameter Name="start" Type="DateTime" />
                    <asp:Parameter Name="end" Type="DateTime" />
                    <asp:Parameter Name="dutyId" Type="Int32" />
                    <asp:Parameter Name="level" Type="Int32" />
                </DeleteParameters>
                <UpdateParameters>
                    <asp:Parameter Name="id" Type="Int32" />
                    <asp:Parameter Name="dutyId" Type="Int32" />
                    <asp:ControlParameter Name="level" Type="Int32" DefaultValue="1" ControlID="ddlUserLevel" PropertyName="SelectedValue" />
                    <asp:Parameter Name="start" Type="DateTime" />
                    <asp:Parameter Name="end" Type="DateTime" />
                    <asp:ControlParameter Name="newStart" ControlID="RadScheduler1" PropertyName="VisibleRangeStart" Type="DateTime" />
                    <asp:ControlParameter Name="newEnd" ControlID="RadScheduler1" PropertyName="VisibleRangeEnd" Type="DateTime" />
                </UpdateParameters>
                <SelectParameters>
                    <asp:Parameter Name="includeUnsavedChanges" Type="Boolean" DefaultValue="False" />
                    <asp:ControlParameter Name="start" ControlID="RadScheduler1" PropertyName="VisibleRangeStart" Type="DateTime" />
                    <asp:ControlParameter Name="end" ControlID="RadScheduler1" PropertyName="VisibleRangeEnd" Type="DateTime" />
                    <asp:Parameter Name="dutyId" Type="Int32" DefaultValue="9" />
                    <asp:ControlParameter Name="level" Type="Int32" DefaultValue="1" ControlID="ddlUserLevel" PropertyName="SelectedValue" />
                </SelectParameters>
                <InsertParameters>
                    <asp:Parameter Name="Subject" Type="String" />
                    <asp:Parameter Name="Start" Type="DateTime" />
                    <asp:Parameter Name="End" Type="DateTime" />
                </InsertParameters>
            </asp:ObjectDataSource>
        </td>
        </tr>
        </table>
                </asp:Panel>
                    
      </td>
      </tr>
      </table>  
 
<input type="hidden" id="hidSiteDetails" runat="server" />
</div>

<syncfusion:WaitingPopup ID="schedWaiting" runat="server" DisableOnShowElementID="RadScheduler1"
    Alignment="Center" Width="500px" Height="500px" DisabledBackgroundColor="AliceBlue"
    AutoFormat="OrangeArrows" />
