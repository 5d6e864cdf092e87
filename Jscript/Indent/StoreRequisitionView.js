// Shows the clicked requisition's values under the list's headings, in place of the list.
function PopupDetails(row) {
    var headings = $("#tblStoreRequest thead th"), details = $("<table border='1'></table>");
    $(row).children("td").each(function (i) {
        details.append($("<tr></tr>").append($("<th></th>").text(headings.eq(i).text().trim()), $("<td></td>").text($(this).text().trim())));
    });
    $("#divDisplay").empty().append($("<h3></h3>").text("Requisition No. " + $(row).find("input[id*='hidReqNo']").val()), details);
    $("#tblStoreRequest").closest("div").hide();
    $("#divDisplayHead, #divDisplay, #viewList").show();
}

// Goes back from the details to the list.
function ChagePageView() {
    $("#divDisplayHead, #divDisplay, #viewList").hide();
    $("#tblStoreRequest").closest("div").show();
}
