// Shows a message to the user in a jQuery UI dialog titled with its kind (Info, Warning, Error).
function ShowError(kind, text) {
    $('<div/>').text(text).dialog({
        title: kind, modal: true,
        buttons: { OK: function () { $(this).dialog('close'); } }
    });
}
