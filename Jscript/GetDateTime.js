// Date pickers on the From and To boxes, in the page's dd/MM/yyyy format.
function DateShow() {
    $("#txtFDate, #txtTDate").datepicker({ dateFormat: "dd/mm/yy" });
}
