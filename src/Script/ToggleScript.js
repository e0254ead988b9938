// The Cleaning Requisition page in the browser: its warnings, dialogs, time picker and status tiles.
// Control ids carry the master page's prefix, so controls are found by the end of their id. After an UpdatePanel
// postback the list and the dialogs are new elements: the clicks are therefore bound once, on the document.

function ctl(id) {
    return $('[id$=' + id + ']');
}

function ShowError(kind, text) {
    $('#divMessage').remove();
    $('<div id="divMessage"></div>').addClass('Message ' + kind).text(kind + ': ' + text).appendTo('body')
        .on('click', function () { $(this).remove(); });
}

function showerror(kind, text) {
    ShowError(kind, text);
}

// Each dialog is its title bar and the fields after it, up to the next dialog (or the Close button): they get a box here.
function SetDatatable() {
    $(function () {
        if (!$('#dlgClean').length) {
            ctl('titile').nextUntil(ctl('Div2')).addBack().wrapAll('<div id="dlgClean" class="Dialog"></div>');
            ctl('Div2').nextUntil(ctl('CloseBTN')).addBack().wrapAll('<div id="dlgHold" class="Dialog"></div>');
        }
    });
}

function ShowPopup() {
    SetDatatable();
    $(function () { ctl('lablreqno').text(ctl('hdnreqno').val()); $('#dlgClean').show(); });
}

function ShowPopupHold() {
    SetDatatable();
    $(function () { ctl('lblHolreqno').text(ctl('hdnHoldReqNo').val()); $('#dlgHold').show(); });
}

// The Completed Time is readonly: a picker beside it writes the time as dd/MM/yyyy hh:mm tt, the form btnSave reads.
function datepickerSet() {
    $(function () {
        var text = ctl('txtCleanedTime');
        if (text.next('.TimePicker').length) return;
        $('<input type="datetime-local" class="TimePicker" />').insertAfter(text).on('change', function () {
            var v = this.value, hour = +v.substr(11, 2);
            if (!v) return;
            text.val(v.substr(8, 2) + '/' + v.substr(5, 2) + '/' + v.substr(0, 4) + ' ' + ('0' + (hour % 12 || 12)).slice(-2) +
                ':' + v.substr(14, 2) + (hour < 12 ? ' AM' : ' PM'));
        });
    });
}

function numSlashOnly() {
    var e = window.event;
    if (e && !/[0-9\/]/.test(String.fromCharCode(e.which || e.keyCode))) e.preventDefault();
}

// A row's Cleaned or Hold button hands its request number and place to the dialog's hidden fields.
function fillFromRow(button, reqNoId, placeId, placeNoId) {
    var row = $(button).closest('tr');
    ctl(reqNoId).val(row.find('[id*=hidReqNo]').val());
    ctl(placeId).val(row.find('[id*=hidClPlace]').val());
    ctl(placeNoId).val(row.find('[id*=hidLocationBed]').val());
}

$(document).on('click', '.PButton', function (e) {
    e.preventDefault();
    fillFromRow(this, 'hdnreqno', 'hidClPlaceMain', 'hidClPlNoMain');
    ctl('txtCleanedTime').val($(this).attr('data-date') + ' ' + $(this).attr('data-time'));
    datepickerSet();
    ShowPopup();
});

$(document).on('click', '.HButton', function (e) {
    e.preventDefault();
    fillFromRow(this, 'hdnHoldReqNo', 'hidHoldPlaceMain', 'hidHoldPlNoMain');
    ShowPopupHold();
});

$(document).on('input change', '[id$=txtEmpId], [id$=txtHoldEmployee]', function () {
    ctl('hidEmployee').val(this.value);
});

$(document).on('click', '.SummaryMain', function () {
    $(this).find(':radio').prop('checked', true);
    ctl('btnShow').click();
});

$(document).on('click', '#btnDialogClose, #Img1', function () {
    ctl('CloseBTN').click();
});
