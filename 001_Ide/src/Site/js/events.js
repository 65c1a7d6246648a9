// events.js - events configured in xml/Events.xml (Configuration -> Events).
// The module sets <EVa<n>c1p1> of status_Events.xml to 1 when the n-th event fires; an event
// whose action is "Map" then opens its destination page.

var eventList = null;

function loadEvents() {
    eventList = [];
    var root = (window.location.pathname.search(/\/user[a1-4]\//) >= 0) ? '..' : '.';
    newAJAXCommand(root + '/xml/Events.xml', function (xmlData) {
        if (!xmlData || !xmlData.documentElement) return;
        var nodes = xmlData.documentElement.childNodes;
        for (var i = 0; i < nodes.length; i++) {
            if (nodes[i].nodeType == 1 && nodes[i].nodeName != 'ZIP') {
                // edge,action,destination,audio
                eventList.push((nodes[i].firstChild ? nodes[i].firstChild.nodeValue : '').split(','));
            }
        }
    }, false);
}

function processEvents(xmlData) {
    if (!xmlData) return;
    if (eventList == null) loadEvents();
    for (var n = 1; n <= eventList.length; n++) {
        var ev = eventList[n - 1];
        if (getXMLValue(xmlData, 'EVa' + n + 'c1p1') != '1' || ev[1] != 'Map' || !ev[2]) continue;
        var page = ev[2];
        if (page.indexOf('.') < 0) page += '.htm';
        var path = window.location.pathname;
        if (path.substring(path.length - page.length) != page) window.location.href = page;
        return;
    }
}
