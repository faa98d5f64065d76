// The range assignment form: its checks and its submit.

function validateDays(source, args) {
    args.IsValid = $('[id*=ucShiftAssignment_cblDaysOfWeek] input:checked').length > 0;
}

function validateShifts(source, args) {
    args.IsValid = $('[id*=ucShiftAssignment_repShifts] input:checked').length > 0;
}

// The form is posted only when its checks pass; the server assigns or removes the shifts.
function ShiftAssignmentSubmit() {
    if (typeof (Page_ClientValidate) == 'function' && !Page_ClientValidate('assignmentValidation')) return;
    __doPostBack('ucShiftAssignment$btnOk', '');
}
