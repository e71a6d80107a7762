// The page's lookups and buttons. Each lookup asks PAssessmentLookup.asmx for [code, name] pairs.
function lookup(method, text, done) {
    $.ajax({
        type: 'POST', url: 'PAssessmentLookup.asmx/' + method, contentType: 'application/json; charset=utf-8',
        dataType: 'json', data: JSON.stringify({ text: text }),
        success: function (answer) { done(answer.d); }
    });
}

// Patient type: the matching names are listed in divPatlist; a pick shows that type's mapping.
$(document).on('input', '#txtpatcategory', function () {
    lookup('PatientTypes', this.value, function (types) {
        var list = $('#divPatlist').empty().toggle(types.length > 0);
        $.each(types, function (i, type) {
            $('<div style="cursor: pointer;"/>').text(type[1]).appendTo(list).click(function () {
                $('#txtpatcategory').val(type[1]);
                $('#hidpatCode').val(type[0]);
                list.hide();
                $('#btndisp').click();
            });
        });
    });
});

// Room category: the grid's footer is rendered anew by each partial postback, and ASP.NET AJAX
// calls pageLoad after each, so the lookup is attached again there.
function pageLoad() {
    $('input[id$=_txtroomcatname]').autocomplete({
        source: function (request, response) {
            lookup('RoomCategories', request.term, function (categories) {
                response($.map(categories, function (category) {
                    return { label: category[1], value: category[1], code: category[0] };
                }));
            });
        },
        select: function (event, ui) { $('input[id$=_txtITEMhideList]').val(ui.item.code); }
    });
}

$(document).on('click', '#btnSave', function () { $('#btSave').click(); });
$(document).on('click', '#CloseButton', function () { window.close(); });
