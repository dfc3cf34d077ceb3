// Client functions of the pages shown as dialogs (in a RadWindow's frame or a window of their own).

// Closes the dialog and reloads the page that opened it, so its list shows what the dialog saved.
function CloseDialogRefreshParent(arg) {
    var opener = window.frameElement ? window.parent : window.opener;
    if (opener && opener != window) opener.location.href = opener.location.href;
    if (window.frameElement) window.frameElement.style.display = 'none'; else window.close();
}
