// Client side of the Unusual Incident Report page (NS/IncidentReport.aspx).

// Shows a message of the server's to the user; kind is Info, Warning or Error.
function ShowError(kind, message) {
    $('<div></div>').text(message).dialog({
        title: kind, modal: true,
        buttons: { OK: function () { $(this).dialog('close'); } },
        close: function () { $(this).dialog('destroy').remove(); }
    });
}

// The date and time pickers, in the formats that the server reads and writes.
function Dates() {
    $('#txt_Dateofincdent, #txt_datereport, #txtSincdent, #txtSreport').datetimepicker({ timepicker: false, format: 'd/m/Y' });
    $('#txt_Timeofincenct, #txt_timereport').datetimepicker({ datepicker: false, format: 'H:i:s', step: 15 });
}

// Doctor, Registrar and Physician: a doctor chosen from the doctor master puts its code into the hidden field.
function Doctors() {
    $.each({ txtDoctor: 'hidDoctor', txtRegDoctor: 'hidRegDoctor', txtAtteDoctor: 'hidAtteDoctor' }, function (box, hidden) {
        $('#' + box).autocomplete({
            source: function (request, response) {
                $.ajax({
                    type: 'POST', url: 'IncidentReport.aspx/GetDoctors', contentType: 'application/json; charset=utf-8',
                    data: JSON.stringify({ name: request.term }), dataType: 'json',
                    success: function (result) {
                        response($.map(result.d, function (d) { return { label: d.name, value: d.name, code: d.code }; }));
                    }
                });
            },
            select: function (event, ui) { $('#' + hidden).val(ui.item.code); }
        });
    });
}

// ASP.NET AJAX calls this at the first load and after each partial postback, which renews the panels' fields.
function pageLoad() {
    Dates();
    Doctors();
}

$(document).on('click', 'a.tab', function () {
    $('.tab_contents').removeClass('tab_contents_active');
    $($(this).attr('rel')).addClass('tab_contents_active');
    $('ul.tabs li').removeClass('active');
    $(this).parent().addClass('active');
    return false;
});

$(document).on('click', '#btnSearch', function () {
    $('#divBillSearh').toggle();
});

// A row of the search result loads that report.
$(document).on('click', '#tblResult tr', function () {
    var slno = $(this).find('input.RefundSlno').val();
    if (slno) {
        $('#hdnuinslno').val(slno);
        $('#btnLoad').click();
    }
});
