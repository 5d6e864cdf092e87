// Shows a warning in a jQuery UI dialog.
function ShowError(title, text) {
    $("<div></div>").text(text).dialog({ title: title, modal: true, buttons: { OK: function () { $(this).dialog("close"); } } });
}

// Lets only digits, and keys that type nothing, into the requisition number box.
function NumOnly(e) {
    var key = e.which || e.keyCode;
    return key < 32 || (key >= 48 && key <= 57);
}

$(document).on("click", "#CloseButton", function () {
    window.close();
});
