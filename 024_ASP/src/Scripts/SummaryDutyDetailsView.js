// Who is on duty: the search form's checks and submit, and the result rows' details.

function validateViewDates(source, args) {
    var start = $('[id$=ucDutySummaryView_txtStartDateTime]').val(), end = $('[id$=ucDutySummaryView_txtEndDateTime]').val();
    args.IsValid = start != '' && end != '' && ParseDate(start) <= ParseDate(end);
}

function SummaryDutySubmit() {
    if (typeof (Page_ClientValidate) == 'function' && !Page_ClientValidate('summaryValidation')) return;
    __doPostBack('ucDutySummaryView$btnSearch', '');
}

// A row's "contact details" cell, shown for the levels that may see them (class doShow), swaps with the hidden cells.
function registerTogglers() {
    $('tr.Toggler td.doShow').unbind('click').click(function () {
        $(this).hide().siblings('.Hide').removeClass('Hide');
    });
}
