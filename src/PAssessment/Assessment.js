// The assessment page's browser side: the functions its server code calls, its tabs and the
// lookup boxes that post to the page method LoadAjax.

// Messages the user sees, in a box at the top of the page; each new request clears it.
function ShowError(title, message) {
    var box = $('#divMessage');
    if (!box.length) {
        box = $('<div id="divMessage" role="alert" style="position: fixed; top: 0; left: 30%; width: 40%; z-index: 1000; padding: 8px; border: 1px solid #888; background: #ffffe0;"><a href="javascript:void(0)" style="float: right;" onclick="$(\'#divMessage\').hide();">close</a></div>').prependTo('body');
    }
    $('<div></div>').append($('<b></b>').text(title + ': ')).append($('<span></span>').text(message)).appendTo(box);
    box.show();
}

function ShowSuccess() {
    ShowError('Info', 'Saved successfully.');
}

function showLoading() {
    $('#updateProgress1').show();
}

function showalertSummary(message, id) {
    ShowError('Warning', message);
    $('#' + id).focus();
}

// The estimate tab opens once a patient is entered.
var tabsEnabled = false;

function enabletab() {
    tabsEnabled = true;
}

function ClickTab1() {
    $('#tab-2').hide();
    $('#tab-1').show();
}

// Brings up the tab with the estimate.
function ClickTab() {
    $('#tab-1').hide();
    $('#tab-2').show();
}

// A saved assessment opened to view: nothing in it can be changed; the buttons stay as the server set them.
function DisableView() {
    $('#form1').find('input, select, textarea').not('[type=hidden], [type=button], [type=submit]').prop('disabled', true);
}

// The date boxes take a date typed as dd/MM/yyyy.
function ShowDate() {
    $('#txtAdmissionDate, input[id$=txtExpDate]').prop('readonly', false).attr('placeholder', 'dd/MM/yyyy');
}

function laodInsurance() {
    $('#dialog').show();
}

function PatientConformation() {
    $('#CallingPageDiv').attr('src', url.replace(/Pt_No=[^&]*/, 'Pt_No=' + encodeURIComponent($('#txtPatientID').val()))).show();
}

function PatientBillHistoryLoad(path) {
    $('#CallingPageDiv2').attr('src', path + (path.indexOf('?') < 0 ? '?' : '&') + 'Pt_No=' + encodeURIComponent($('#txtPatientID').val())).show();
}

// Number boxes take digits and one decimal point.
function numOnly(evt) {
    var key = evt.which || evt.keyCode;
    var box = evt.target || evt.srcElement;
    if (key < 32) return true;
    if (key == 46) return box.value.indexOf('.') < 0;
    return key >= 48 && key <= 57;
}

// ---- Lookup boxes -------------------------------------------------------------------------
// Each box names its Type and the codes that Type reads; a click on an entry of the returned
// list calls the Insert function that the list names, which fills the box's fields.

var lookupBox = null;
var lookupTimer = null;

function footerField(name) {
    return $(lookupBox).closest('tr').find('[id$=' + name + ']');
}

var lookups = [
    { box: '#txtRoomCategory', type: 'Room', data: function () { return { PtcCode: $('#hidPtcType').val() }; } },
    { box: '#txtAdissionReason', type: 'AddReason' },
    { box: '#txtTPA', type: 'MedClaim' },
    { box: '#txtCompanyName', type: 'Company' },
    { box: '#txtInsCompany', type: 'InsCompany' },
    { box: '#txtPatientType', type: 'PatientType' },
    { box: '#txtScheme', type: 'Scheme' },
    { box: 'input[id$=txtSurgery]', type: 'Surgery', data: function () { return { sRoomCatCode: $('#hidRooCatCode').val(), SchemCode: $('#hidSchemeCode').val() }; } },
    { box: 'input[id$=txtDocName]', type: 'SURGEON' },
    { box: '#txtAdmDoctor', type: 'SURGEON' },
    {
        box: 'input[id$=txtAnesthesia]', type: 'Anesthesia', data: function () {
            return { SurCode: footerField('hidSurgery').val(), RoomCode: footerField('hiRoomCatCode').val(), SchemCode: $('#hidSchemeCode').val() };
        }
    },
    { box: 'input[id$=txtInvestigation]', type: 'Investigation', data: function () { return { sRoomCatCode: $('#hidRooCatCode').val(), ScCode: $('#hidSchemeCode').val() }; } },
    { box: 'input[id$=txtRoomDet]', type: 'RoomDet', data: function () { return { sRoomCatCode: $('#hidRooCatCode').val(), ScCode: $('#hidSchemeCode').val() }; } }
];

function showLookup(box, lookup) {
    var paramData = $.extend({ Type: lookup.type, sFilter: $(box).val() }, lookup.data ? lookup.data() : {});
    $.ajax({
        type: 'POST', url: 'Assessment.aspx/LoadAjax', contentType: 'application/json; charset=utf-8', dataType: 'json',
        data: JSON.stringify({ paramData: paramData }),
        success: function (answer) {
            // An answer to older text (a slow one, or one after a pick) opens no list.
            if (lookupBox !== box || $(box).val() !== paramData.sFilter) return;
            var list = $('#divLookup');
            if (!list.length) {
                list = $('<div id="divLookup" style="position: absolute; z-index: 900; max-height: 250px; overflow: auto; background: #fff; border: 1px solid #888;"></div>').appendTo('body');
            }
            var at = $(box).offset();
            list.html(answer.d).css({ left: at.left, top: at.top + $(box).outerHeight(), minWidth: $(box).outerWidth() }).show();
        }
    });
}

function hideLookup() {
    $('#divLookup').hide();
}

$(document).ready(function () {
    $.each(lookups, function (i, lookup) {
        $(document).on('input', lookup.box, function () {
            var box = this;
            lookupBox = box;
            clearTimeout(lookupTimer);
            if ($(box).val().length == 0) { hideLookup(); return; }
            lookupTimer = setTimeout(function () { showLookup(box, lookup); }, 250);
        });
        $(document).on('keydown', lookup.box, function (e) {
            if (e.which == 13) {
                // Enter picks the first entry instead of submitting the form.
                e.preventDefault();
                var first = $('#divLookup:visible a[href^="javascript:Insert"], #divLookup:visible a[onclick^="javascript:Insert"]').first();
                if (first.length) first[0].click();
            } else if (e.which == 27) {
                hideLookup();
            }
        });
    });
    $(document).on('click', function (e) {
        if (!$(e.target).closest('#divLookup').length) hideLookup();
    });

    ClickTab1();
    ShowDate();
    $(document).on('click', '#tabs a', function (e) {
        if (!tabsEnabled) {
            e.preventDefault();
            ShowError('Warning', 'Please enter the patient no.');
        }
    });
    // The visible Save button saves through the hidden submit button that the server handles.
    $(document).on('click', '#btnSave', function (e) {
        e.preventDefault();
        $('#btnTempSave').click();
    });
    $(document).on('click', '#chkAdmnResQ', function () {
        $('#divAdmnReq').toggle(this.checked);
    });
    $(document).on('click', '#btnInsurence', function () {
        $('#btnBindInsurance').click();
    });
    $(document).on('click', '#tblIns tr[title]', function () {
        $('#hidInsCode').val($(this).find('#hidInsNo').val());
        $('#dialog').hide();
        $('#btnLoadInsTemp').click();
    });
    // Paying through a TPA, a company, an insurer or a scheme opens its boxes.
    $.each({ '#chkMediCashless': '#txtTPA', '#chkCorporate': '#txtCompanyName, #txtAppDays, #txtAppAmount, #txtLetterNo',
             '#chkInsurance': '#txtInsCompany, #txtAppDays, #txtAppAmount, #txtLetterNo', '#chkSchem': '#txtScheme' }, function (check, boxes) {
        $(document).on('click', check, function () {
            $(boxes).prop('disabled', !this.checked);
        });
    });
    // Changed figures refresh the totals on the server.
    $(document).on('change', '#txtCostImplants, #txtDisposableCost, #txtInvestigationCharges, #txtMedicationAndOtherCharges', function () {
        $('#btTotal').click();
    });
    // A room row's days (not the new row's) refresh the room total.
    $(document).on('change', 'input[id^=rptRoomDet][id*=txtDays]', function () {
        if ($(this).closest('tr').find('input[id*=imgDelete]').length) $('#btRoomTotal').click();
    });
    if (window.Sys && Sys.WebForms) {
        var requests = Sys.WebForms.PageRequestManager.getInstance();
        requests.add_beginRequest(function () { $('#divMessage').empty().hide(); hideLookup(); });
        requests.add_endRequest(function () { $('#updateProgress1').hide(); ShowDate(); });
    }
});

// ---- The Insert functions the lookup lists call ------------------------------------------

function InsertRoomCategory(desc, code) {
    $('#txtRoomCategory').val(desc);
    $('#hidRooCatCode').val(code);
    hideLookup();
    // Loads the category's rooms, as a preselected category does on opening the page.
    $('#btRoomDet').click();
}

function InsertAddReason(desc, code) {
    $('#txtAdissionReason').val(desc);
    $('#hidAdmissReasonCode').val(code);
    hideLookup();
}

function InsertMedClaim(name, code, type) {
    $('#txtTPA').val(name);
    $('#hidTPA').val(code);
    $('#hidTPAType').val(type);
    hideLookup();
}

function InsertCompany(name, code) {
    $('#txtCompanyName').val(name);
    $('#hidCompanyCode').val(code);
    hideLookup();
}

function InsertInsCompany(name, code, type) {
    $('#txtInsCompany').val(name);
    $('#hidInsCompany').val(code);
    $('#hidInsCompanyType').val(type);
    hideLookup();
}

function InsertPatientType(desc, code) {
    $('#txtPatientType').val(desc);
    $('#hidPatientType').val(code);
    hideLookup();
}

function InserScheme(desc, code) {
    $('#txtScheme').val(desc);
    $('#hidSchemeCode').val(code);
    hideLookup();
}

// The surgery row's total is surgery + theatre + anaesthesia.
function surgeryTotal() {
    var total = (parseFloat(footerField('hidBalenceAmount').val()) || 0) + (parseFloat(footerField('hidThaterCharge').val()) || 0) +
                (parseFloat(footerField('hidAnesthesiaAmt').val()) || 0);
    footerField('txtTotalAmt').val(total.toFixed(2));
}

function InsertSurgery(label, code, amount, roomCatCode, theatre) {
    $(lookupBox).val(label);
    footerField('hidSurgery').val(code);
    footerField('hiRoomCatCode').val(roomCatCode);
    footerField('hidBalenceAmount').val(amount);
    footerField('hidThaterCharge').val(theatre);
    // The anaesthesia is priced for the surgery, so a new surgery needs it chosen again.
    footerField('txtAnesthesia').val('');
    footerField('hidAnesthesia').val('');
    footerField('hidAnesthesiaAmt').val('');
    surgeryTotal();
    hideLookup();
}

// Fills the admission request's doctor, or the surgery row's, as the box typed in.
function InsertSurgenDoctor(name, code) {
    $(lookupBox).val(name);
    if (lookupBox.id == 'txtAdmDoctor') { $('#hidAdmDoctor').val(code); hideLookup(); return; }
    footerField('HidDocName').val(name);
    footerField('HidDocCode').val(code);
    hideLookup();
}

// The anaesthesia costs its PercentAmount when that is above 0, else its AMT.
function InsertAnesthesia(desc, code, amount, percentAmount) {
    $(lookupBox).val(desc);
    footerField('hidAnesthesia').val(code);
    footerField('hidAnesthesiaAmt').val(parseFloat(percentAmount) > 0 ? percentAmount : amount);
    surgeryTotal();
    hideLookup();
}

function InsertInvestigation(desc, code, rate) {
    $(lookupBox).val(desc);
    footerField('hidInvestigation').val(code);
    footerField('txtRate').val(rate);
    hideLookup();
}

function InsertRoomDet(desc, code, rate) {
    $(lookupBox).val(desc);
    footerField('hidRoomDet').val(code);
    footerField('txtRate').val(rate);
    if (!footerField('txtDays').val()) footerField('txtDays').val('1');
    hideLookup();
}
