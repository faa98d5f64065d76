// The GSM site's forms: the duty's time frames and members (DutyManagement) and the profile
// (UserDetails), sent to their web services.

function DutyControl(name) { return $get('ucDutyManagement_' + name); }

// One time frame row: start and end hour (0-24) and half hour (0 or 0.5) lists.
function BuildTimeFrameRow(index, startHour, startMinute, endHour, endMinute) {
    var row = document.createElement('div');
    row.className = 'TimeFrameRow';
    row.appendChild(document.createTextNode('Shift ' + (parseInt(index, 10) + 1) + ': '));
    var lists = [['startHour', startHour, 24], ['startMinute', startMinute], ['endHour', endHour, 24], ['endMinute', endMinute]];
    for (var i = 0; i < lists.length; i++) {
        var select = document.createElement('select');
        select.className = lists[i][0];
        var values = [];
        if (lists[i].length == 3) { for (var h = 0; h <= lists[i][2]; h++) values.push(String(h)); }
        else values = ['0', '0.5'];
        for (var v = 0; v < values.length; v++) {
            var option = new Option(values[v] == '0.5' ? ':30' : (values[v] == '0' && i % 2 == 1 ? ':00' : values[v]), values[v]);
            select.options.add(option);
        }
        select.value = lists[i][1];
        row.appendChild(select);
        if (i == 1) row.appendChild(document.createTextNode(' - '));
    }
    return row;
}

// The number of time frames changed: rows are added or removed to match.
function GenerateTimeFrameRows() {
    var panel = DutyControl('pnlTimeFrames');
    var count = parseInt(DutyControl('ddlTimeFrames').value, 10);
    while (panel.childNodes.length > count) panel.removeChild(panel.lastChild);
    for (var i = panel.childNodes.length; i < count; i++) {
        var row = BuildTimeFrameRow(i, '0', '0', '0', '0');
        row.id = 'timeFrameRow' + i;
        panel.appendChild(row);
    }
}

function ListBoxIds(listBox) {
    var ids = [];
    for (var i = 0; i < listBox.options.length; i++) ids.push(listBox.options[i].value);
    return ids.join(',');
}

// Users whose name starts with the typed text and who are not members yet.
function GetUsersList() {
    DutyControl('lblSearchStatus').innerHTML = 'Searching...';
    DutyManagementWebService.GetUsersList(DutyControl('txtUserName').value, ListBoxIds(DutyControl('lbExistedUsers')), function (items) {
        var found = DutyControl('lbfoundUsers');
        found.options.length = 0;
        for (var i = 0; i < items.length; i++) found.options.add(new Option(items[i].Text, items[i].Value));
        DutyControl('lblSearchStatus').innerHTML = items.length == 0 ? 'No users found' : '';
    }, ShowServiceError);
}

function MoveSelected(from, to) {
    for (var i = from.options.length - 1; i >= 0; i--) {
        if (from.options[i].selected) {
            var option = from.options[i];
            from.remove(i);
            to.options.add(new Option(option.text, option.value));
        }
    }
}

function AddUserToDuty() { MoveSelected(DutyControl('lbfoundUsers'), DutyControl('lbExistedUsers')); }

function RemoveUserFromDuty() { MoveSelected(DutyControl('lbExistedUsers'), DutyControl('lbfoundUsers')); }

// Sends the duty's site, follow-the-sun flag, time frames and members; the answer is an Item whose
// Text is "err" with a message in Value, or success.
function UpdateDutyData() {
    var rows = DutyControl('pnlTimeFrames').childNodes, frames = [], users = [];
    for (var i = 0; i < rows.length; i++) {
        var s = rows[i].getElementsByTagName('select');
        frames.push({ StartTimeHour: s[0].value, StartTimeMinute: s[1].value, EndTimeHour: s[2].value, EndTimeMinute: s[3].value });
    }
    var members = DutyControl('lbExistedUsers');
    for (var j = 0; j < members.options.length; j++) users.push({ Id: parseInt(members.options[j].value, 10), Name: members.options[j].text });
    var duty = { DutyId: 0, Site: parseInt(DutyControl('ddlSite').value, 10), FollowTheSun: DutyControl('chkSunFollower').checked ? 1 : 0,
        TimeFrameNumber: frames.length, TimeFrames: frames, Users: users };
    DutyManagementWebService.UpdateDutyData(duty, function (item) {
        if (item && item.Text == 'err') {
            DutyControl('lblErrorTimeFrames').innerHTML = item.Value;
            return;
        }
        DutyControl('lblErrorTimeFrames').innerHTML = '';
        ShowMessage('<h3>Saved</h3> <span>The duty was updated.</span>');
    }, ShowServiceError);
}

function ShowServiceError(error) {
    ShowMessage('<h3 style=\'color:red\'>Error!</h3> <span style=\'color:black\'>' + error.get_message() + '</span>');
}

function UserControl(name) { return $get('ucUserDetails_' + name); }

var profileFields = { UserName: 'txtUserName', FirstName: 'txtFirstName', LastName: 'txtLastName', EmployeeNumber: 'txtEmployeeNumber',
    Site: 'txtSite', Description: 'txtDescription', Email: 'txtEmail', PhoneNumber: 'txtPhoneNumber', MobileNumber: 'txtMobileNumber',
    SMSLength: 'txtsmsLength', HomePhoneNumber: 'txtHomePhoneNumber', WorkPhoneNumber: 'txtWorkPhoneNumber', MobileNumber2: 'txtMobileNumber2',
    Office: 'txtOfficeLocation', SkypeName: 'txtSkypeName', Role: 'ddlRole' };

// Shows the profile of the user chosen in the list.
function GetSelectedUserProfile() {
    UserWebService.GetSelectedUserProfile(UserControl('ddlUsers').value, function (profile) {
        for (var field in profileFields) {
            var control = UserControl(profileFields[field]);
            if (control) control.value = profile[field] == null ? '' : profile[field];
        }
        if (profile.UserColor) UserControl('spanUserColor').style.backgroundColor = 'rgb(' + profile.UserColor + ')';
    }, ShowServiceError);
}

// Saves the phone numbers; the answer is an Item whose Text is "err" with a message in Value.
function UpdateUserAccount() {
    if (typeof (Page_ClientValidate) == 'function' && !Page_ClientValidate()) return false;
    var list = UserControl('ddlUsers');
    UserWebService.UpdateUserAccount(list && list.value ? list.value : '', UserControl('txtPhoneNumber').value, UserControl('txtMobileNumber').value,
        UserControl('txtHomePhoneNumber').value, function (item) {
            if (item && item.Text == 'err') ShowMessage('<h3 style=\'color:red\'>Error!</h3> <span style=\'color:black\'>' + item.Value + '</span>');
            else ShowMessage('<h3>Saved</h3> <span>The profile was updated.</span>');
        }, ShowServiceError);
    return false;
}
