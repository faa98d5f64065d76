// The schedule's client side: selecting a shift, the quick edit of its times, the user list and the
// scheduler's size.

function SchedState() { var bag = $find('schedState'); return bag ? bag.get_state() : null; }

// A shift clicked: it becomes the selected one (for Delete and the quick edit).
function onClientAppointmentClick(element, e) {
    var state = SchedState(), id = $(element).attr('data-id');
    if (!state) return;
    state.SelectedApp = null;
    for (var i = 0; i < state.CurrApps.length; i++) {
        if (String(state.CurrApps[i].ID) == id) state.SelectedApp = state.CurrApps[i];
    }
    state.ShiftId = parseInt(id, 10);
    $('.rsApt').removeClass('rsAptSelected');
    $(element).addClass('rsAptSelected');
    var start = TicksToDate($(element).attr('data-start')), end = TicksToDate($(element).attr('data-end'));
    $('[id$=appointmentQuickEdit_dtStart]').val(FormatDate(start));
    $('[id$=appointmentQuickEdit_dtEnd]').val(FormatDate(end));
    $('#pnlQuickEdit').show();
}

// A free slot clicked: a user must be chosen first.
function onClientTimeSlotClick(sender, e) {
    var users = $('[id$=ucRadScheduler_ddlUsers]')[0];
    if (users && users.selectedIndex <= 0) {
        $.ErrorMessages.SchedulerNoUserSelected();
        return false;
    }
    return true;
}

function onClientAppointmentResizeStart(sender, e) { SetIsChange(); }
function onClientAppointmentMoveStart(sender, e) { SetIsChange(); }
function onClientAppointmentEditing(sender, e) { return false; }
function onDateClick(sender, e) { }

function OnSelectedUserChanged(listId) {
    var list = $get(listId), state = SchedState();
    if (list && state && list.selectedIndex > 0 && window.SchedulerWebService && state.DutyId)
        SchedulerWebService.SetSiteDetails(state.DutyId, list.value, function (site) {
            $('[id$=ucRadScheduler_lblSiteDetails]').text(site.Name + ' ' + site.TimeZone);
        });
}

// .NET ticks (of the client's local time) and dates: ticks count 100 ns from 0001-01-01.
function TicksToDate(ticks) {
    var ms = Number((BigInt(ticks) - 621355968000000000n) / 10000n);
    var d = new Date(ms);
    return new Date(d.getUTCFullYear(), d.getUTCMonth(), d.getUTCDate(), d.getUTCHours(), d.getUTCMinutes());
}

function DateToTicks(d) {
    return (BigInt(Date.UTC(d.getFullYear(), d.getMonth(), d.getDate(), d.getHours(), d.getMinutes())) * 10000n + 621355968000000000n).toString();
}

function Pad(n) { return (n < 10 ? '0' : '') + n; }

function FormatDate(d) { return Pad(d.getDate()) + '/' + Pad(d.getMonth() + 1) + '/' + d.getFullYear() + ' ' + Pad(d.getHours()) + ':' + Pad(d.getMinutes()); }

// "dd/MM/yyyy HH:mm", as the quick edit's inputs show it.
function ParseDate(text) {
    var m = /^(\d{1,2})\/(\d{1,2})\/(\d{4}) (\d{1,2}):(\d{2})$/.exec($.trim(text));
    return m ? new Date(+m[3], +m[2] - 1, +m[1], +m[4], +m[5]) : null;
}

function validateAppTimes(source, args) {
    var d = ParseDate(args.Value);
    args.IsValid = d != null && (d.getMinutes() == 0 || d.getMinutes() == 30);
}

function validateAppDates(source, args) {
    var start = ParseDate($('[id$=appointmentQuickEdit_dtStart]').val()), end = ParseDate($('[id$=appointmentQuickEdit_dtEnd]').val());
    args.IsValid = start != null && end != null && start < end;
}

// The selected shift is moved to the times typed in the quick edit.
function QuickEditShift() {
    var state = SchedState();
    if (!state || !state.SelectedApp) {
        $.ErrorMessages.SchedulerNoAppointmentSelected();
        return;
    }
    if (typeof (Page_ClientValidate) == 'function' && !Page_ClientValidate('quickEdit')) return;
    var start = ParseDate($('[id$=appointmentQuickEdit_dtStart]').val()), end = ParseDate($('[id$=appointmentQuickEdit_dtEnd]').val());
    var scheduler = $('[id$=ucRadScheduler_RadScheduler1]')[0];
    SetIsChange();
    RadSchedulerPostBack(scheduler.id.replace(/_/g, '$'), 'update|' + state.SelectedApp.ID + '|' + DateToTicks(start) + '|' + DateToTicks(end));
}

// The scheduler fills the height left in the window.
function checkSizes() {
    var cell = $('#schedCell');
    if (cell.length) cell.css('height', Math.max(300, $(window).height() - cell.offset().top - 40) + 'px');
}
