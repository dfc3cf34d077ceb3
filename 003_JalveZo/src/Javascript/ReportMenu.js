// The report menu's client functions (ReportMenuOffline on MasterPageReport and the offline module
// master). The menu's items name the offline client's pages ("Reporting/CaseReportMain.htm", with
// the query after the name or as a second argument); on the site an item opens the page served
// under that name for the report open in this window (its reportid and groupid) with the item's
// query. An item whose page the site does not serve goes to the page as written.

// The site's root: this script sits in its Javascript folder.
var ReportMenuRoot = (function () {
    var scripts = document.getElementsByTagName('script');
    var src = scripts[scripts.length - 1].src;
    return src.substring(0, src.toLowerCase().lastIndexOf('javascript/'));
})();

// The pages the site serves, by the name the menu gives them.
var ReportMenuPages = {
    'casereportmain': 'Reporting/CaseReportMain.aspx',
    'entitysingle': 'Reporting/EntitySingle.aspx',
    'emergencyresponsemain': 'Reporting/EmergencyResponseMain.aspx',
    'dispatchcallreportmain': 'DispatchCallReportMain.aspx'
};

// A value of this window's query.
function ReportMenuParam(name) {
    var match = new RegExp('[?&]' + name + '=([^&#]*)', 'i').exec(window.location.search);
    return match ? match[1] : '';
}

// The main page of the open report's type (its reporttype).
function GetMainPageUrl() {
    switch (ReportMenuParam('reporttype')) {
        case '104': return 'Reporting/ActivityReportMain.htm';
        case '111': return 'Reporting/CitationReportMain.htm';
        default: return 'Reporting/CaseReportMain.htm';
    }
}

// Opens the menu item's page for the open report.
function CanNavigate(page, query) {
    var at = page.toLowerCase().indexOf('.htm');
    var name = at < 0 ? page : page.substring(0, at);
    var rest = at < 0 ? '' : page.substring(at + 4);
    if (query) rest = rest + (rest == '' ? '' : '&') + query;
    var served = ReportMenuPages[name.substring(name.lastIndexOf('/') + 1).toLowerCase()];
    if (!served) {
        window.location.href = ReportMenuRoot + (at < 0 ? page : page.substring(0, at + 4)) + (rest == '' ? '' : '?' + rest);
        return;
    }
    var url = ReportMenuRoot + served + '?reportid=' + ReportMenuParam('reportid');
    if (ReportMenuParam('groupid') != '') url += '&groupid=' + ReportMenuParam('groupid');
    window.location.href = url + (rest == '' ? '' : '&' + rest);
}

// Fills the screen with the report's window (ReportMenuOffline registers it when StopAutoScreenMaximize is FALSE).
function maximizeWindow() {
    window.moveTo(0, 0);
    window.resizeTo(screen.availWidth, screen.availHeight);
}
