// Client functions of the pages shown as dialogs (in a RadWindow's frame or a window of their own).

// Closes the dialog and reloads the page that opened it, so its list shows what the dialog saved; a page that opened
// it through OpenDialog gets arg in its callback instead (CloseDialog).
function CloseDialogRefreshParent(arg) {
    CloseDialog(arg);
}

// The dialog OpenDialog opened last: the element whose click opened it and the callback that gets its value.
var radDialog = null;

// Opens url as a dialog; the value its page closes with (CloseDialog) goes to callback, a function's name (called as
// callback(radDialog, value)) or a RadAjaxPanel's client object (an AJAX request with the value).
function OpenDialog(url, width, height, title, callback) {
    radDialog = { Opener: window.event ? window.event.srcElement : null, Callback: callback };
    radDialog.Window = window.open(url, 'dialog', 'width=' + width + ',height=' + height + ',resizable=yes,scrollbars=yes');
}

// Closes the dialog with value: the page that opened it through OpenDialog gets the value, another page is reloaded.
function CloseDialog(value) {
    var opener = window.frameElement ? window.parent : window.opener;
    if (opener && opener != window) {
        var dialog = opener.radDialog, callback = dialog && (typeof dialog.Callback == 'string' ? opener[dialog.Callback] : dialog.Callback);
        if (typeof callback == 'function') callback(dialog, value);
        else if (callback && callback.AjaxRequest) callback.AjaxRequest(value);
        else opener.location.href = opener.location.href;
    }
    if (window.frameElement) window.frameElement.style.display = 'none'; else window.close();
}

// The pickers' callbacks (OnClientClose: Location; OnClientClose2: Force, Agency, IncidentType): the picked value goes
// to the AJAX panel that holds the button which opened the dialog.
function OnClientClose(dialog, value) {
    for (var e = dialog.Opener; e; e = e.parentNode) {
        if (e.id && window[e.id] && window[e.id].AjaxRequest) { window[e.id].AjaxRequest(value); return; }
    }
}
var OnClientClose2 = OnClientClose;
