// ajaxrequest.js - requests to the web module.
// newAJAXCommand(url, callback, repeat) sends one GET; with repeat the request is also sent again
// on every pollAJAX(time) cycle (the status files xml/status_<page>.xml filled in by the module).
// The callback gets the XML document of the answer.

var ajaxPolled = [];

function newAJAXCommand(url, callback, repeat) {
    var cmd = { url: url, callback: callback, polled: repeat ? true : false };
    if (cmd.polled) {
        ajaxPolled.push(cmd);
    }
    sendAJAX(cmd);
}

function sendAJAX(cmd) {
    var req, url = cmd.url;
    try {
        req = new XMLHttpRequest();
    } catch (e) {
        return;
    }
    // polled files get a time stamp so that no cache answers for the module
    if (cmd.polled) {
        url += (url.indexOf('?') < 0 ? '?' : '&') + 't=' + new Date().getTime();
    }
    req.onreadystatechange = function () {
        if (req.readyState != 4 || !cmd.callback) return;
        if (req.status == 200 || req.status == 0) {
            cmd.callback(getXMLDocument(req));
        } else {
            cmd.callback(null);
        }
    };
    try {
        req.open('GET', url, true);
        req.send(null);
    } catch (e) {
    }
}

function getXMLDocument(req) {
    if (req.responseXML && req.responseXML.documentElement) return req.responseXML;
    if (!req.responseText || typeof DOMParser == 'undefined') return null;
    try {
        return new DOMParser().parseFromString(req.responseText, 'text/xml');
    } catch (e) {
        return null;
    }
}

// Sends the polled requests again every time milliseconds.
function pollAJAX(time) {
    for (var i = 0; i < ajaxPolled.length; i++) {
        sendAJAX(ajaxPolled[i]);
    }
    if (time > 0) setTimeout('pollAJAX(' + time + ')', time);
}

// Text of the element named field, or null when the answer does not hold it.
function getXMLValue(xmlData, field) {
    try {
        var el = xmlData.getElementsByTagName(field)[0];
        if (el) return el.firstChild ? el.firstChild.nodeValue : '';
    } catch (e) {
    }
    return null;
}

// Same for answers of server pages: -1 when the value is missing.
function getPHPValue(xmlData, field) {
    var value = getXMLValue(xmlData, field);
    return (value == null) ? -1 : value;
}
