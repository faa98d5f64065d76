// The GSM site's page script: the session-timeout warning, messages, the duty grid's row selection
// and the toolbars' client checks.

// Counts the session down once a second (the page sets $.SessionTimeOutParams); warns
// SessionEndSecsBeforeWarning seconds before the end and leaves for the logout page at the end.
function periodicalCheck() {
    var p = $.SessionTimeOutParams;
    if (!p) return;
    if (!p.timerStarted) {
        p.timerStarted = true;
        // Every finished request restarts the count, as the session is renewed by it.
        if (window.Sys && Sys.WebForms) Sys.WebForms.PageRequestManager.getInstance().add_endRequest(function () { p.SessionResetTimeOutFunction(); p.warned = false; });
    }
    p.SessionEndSecsUntill--;
    if (p.SessionEndSecsUntill <= 0) {
        window.location = p.SessionEndRedirectUrl;
        return;
    }
    if (!p.warned && p.SessionEndSecsUntill <= p.SessionEndSecsBeforeWarning) {
        p.warned = true;
        ShowMessage(p.SessionEndMessageWarning);
    }
    setTimeout(periodicalCheck, 1000);
}

// Guests get no warning: their session is kept alive by a call every minute.
function PersistSession() {
    setInterval(function () { if (window.TimeZoneService) TimeZoneService.SetTimeZoneOffset(new Date().getTimezoneOffset()); }, 60000);
}

// Shows an HTML message in a box over the page until it is closed.
function ShowMessage(html) {
    var box = $('#messageBox');
    if (box.length == 0) {
        box = $('<div id="messageBox" class="MessageBox"><div class="MessageText"></div><input type="button" value="Close" class="BlueButton" /></div>')
            .css({ position: 'fixed', top: '30%', left: '30%', width: '40%', background: '#fff', border: '2px solid #6388ba', padding: '10px', zIndex: 1000 })
            .appendTo(document.body);
        box.find('input').click(function () { box.hide(); });
    }
    box.find('.MessageText').html(html);
    box.show();
}

// Asks before leaving while the schedule holds unsaved changes.
function ReallyLeaveDialog() {
    var changed = document.getElementById('hiddenIsChange');
    if (changed && changed.value != '')
        return confirm('There are unsaved changes. Are you sure you want to leave?');
    return true;
}

function SetIsChange() {
    var changed = document.getElementById('hiddenIsChange');
    if (changed) changed.value = '1';
}

function DisableContextMenu(formId) {
    var form = document.getElementById(formId);
    if (form) form.oncontextmenu = function () { return false; };
}

// A click on a duty row posts back the grid with the duty's id; the page opens its schedule.
function OnGridViewRowSelected(gridId, dutyId) {
    if (!ReallyLeaveDialog()) return;
    __doPostBack(gridId.replace(/_/g, '$'), dutyId);
}

function SetRowHighlightInGridView(rowId, overStyle, selectedStyle) {
    var row = document.getElementById(rowId);
    if (row && row.className != selectedStyle) { row.oldClass = row.className; row.className = overStyle; }
}

function DisableRowHighlightInGrisView(rowId, rowStyle, selectedStyle) {
    var row = document.getElementById(rowId);
    if (row && row.className != selectedStyle) row.className = rowStyle;
}

// Back leaves the schedule: unsaved changes are confirmed first.
function ActionsToolBarItemSelect(item) {
    return ReallyLeaveDialog();
}

// Delete needs a selected shift; leaving the schedule asks about unsaved changes.
function SchedulerActionsItemSelect(item) {
    var bag = $find('schedState');
    if (item.Text == 'Delete' && !(bag && bag.get_state().SelectedApp)) {
        $.ErrorMessages.SchedulerNoAppointmentSelected();
        return false;
    }
    if (item.Text == 'Edit Duty' || item.Text == 'Range') return ReallyLeaveDialog();
    return true;
}

// Links in update panels need no fix outside old Internet Explorer.
function fixLinksForIE() {
}
