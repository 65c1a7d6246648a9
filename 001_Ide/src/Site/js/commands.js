// commands.js - what the elements of an exported page do when touched or clicked.
// Pages in the folders usera, user1..user4 belong to the administrator and users 1..4: the
// element flags hold one visibility bit (16..20) and one command bit (24..28) per user.
// Pages outside these folders show and command everything.

var warningMsg = 'Not allowed';
var lastEvent = '';

function setWarningMsg(msg) {
    warningMsg = msg;
}

// 0 = usera, 1..4 = user1..user4, -1 = no user folder
function UserIndex() {
    var m = /\/user([a1-4])\//.exec(window.location.pathname.replace(/\\/g, '/'));
    if (!m) return -1;
    return (m[1] == 'a') ? 0 : parseInt(m[1], 10);
}

function SetVisibility(flag) {
    var user = UserIndex();
    return (user < 0) || ((flag & (1 << (16 + user))) != 0);
}

function CommandEnabled(flag) {
    var user = UserIndex();
    return (user < 0) || ((flag & (1 << (24 + user))) != 0);
}

// Asks a value in [min, max]; null when cancelled or not a number in range.
function AskValue(text, min, max) {
    var s = prompt(text, '');
    if (s == null) return null;
    var v = parseFloat(s.replace(',', '.'));
    if (isNaN(v) || v < Math.min(min, max) || v > Math.max(min, max)) {
        alert(text);
        return null;
    }
    return v;
}

// Scales a value from the range zero..full to the field range fieldZero..fieldFull.
function ToField(v, zero, full, fieldZero, fieldFull) {
    return fieldZero + (v - zero) * (fieldFull - fieldZero) / (full - zero);
}

function SendValue(ref, value, mask) {
    newAJAXCommand('/AO_SET.cgi?' + ref + '=' + value + ';' + mask);
}

// ProcessOnClick(type, flag, ...) with type:
//  1 command url, 2 ('mouse'|'touch', url) press/release command, 3 (value, ref, mask) set value,
//  4 (text, ref, zero, full, fieldZero, fieldFull, mask) ask and set value, 5 (step, ref, mask,
//  fieldZero, fieldFull) increment, 6 (text, ref, min, max, point, mask) ask set point,
//  7 like 4 for system variables, 8 (scene url) run scene, 9 (url) open page, 10 (url) new window.
function ProcessOnClick(type, flag) {
    var a = arguments, v;
    if (!CommandEnabled(flag)) {
        alert(warningMsg);
        return;
    }
    switch (type) {
        case 1:
        case 8:
            newAJAXCommand(a[2]);
            break;
        case 2:
            // a touch is followed by mouse events of the browser: only the first kind counts
            if (lastEvent == '') lastEvent = a[2];
            if (a[2] == lastEvent) newAJAXCommand(a[3]);
            break;
        case 3:
            SendValue(a[3], a[2], a[4]);
            break;
        case 4:
        case 7:
            v = AskValue(a[2], a[4], a[5]);
            if (v != null) SendValue(a[3], ToField(v, a[4], a[5], a[6], a[7]), a[8]);
            break;
        case 5:
            newAJAXCommand('/AO_INC.cgi?' + a[3] + '=' + (a[2] < 0 ? '' : '+') + a[2] + ';' + a[4] + ';' + a[5] + ';' + a[6]);
            break;
        case 6:
            v = AskValue(a[2], a[4], a[5]);
            if (v != null) SendValue(a[3], v + 256 * a[6], a[7]);
            break;
        case 9:
            window.location.href = a[2];
            break;
        case 10:
            window.open(a[2]);
            break;
    }
}

// BlinkObject(id, 'blink'|'noblink'); BlinkObject[id] holds the timer of a blinking element.
function BlinkObject(id, mode) {
    var el = document.getElementById(id);
    if (!el) return;
    if (mode == 'blink') {
        if (BlinkObject[id]) return;
        BlinkObject[id] = setInterval(function () {
            el.style.visibility = (el.style.visibility == 'hidden') ? '' : 'hidden';
        }, 500);
    } else {
        clearInterval(BlinkObject[id]);
        delete BlinkObject[id];
        el.style.visibility = '';
    }
}

// Places the moving part of a bar.
function refreshRectangle(id, left, top, width, height) {
    var el = document.getElementById(id);
    if (!el) return;
    el.style.left = Math.round(left) + 'px';
    el.style.top = Math.round(top) + 'px';
    el.style.width = Math.round(width) + 'px';
    el.style.height = Math.round(height) + 'px';
}

// Opens the page made for the orientation of the device.
function ChangeOrientation(portrait, landscape) {
    var page = (window.orientation == 90 || window.orientation == -90) ? landscape : portrait;
    var path = window.location.pathname;
    if (path.substring(path.lastIndexOf('/') + 1) != page) window.location.href = page;
}

var BrowserDetect = {
    init: function () {
        var ua = navigator.userAgent;
        this.mobile = /iPhone|iPad|iPod|Android/.test(ua);
        this.browser = /Firefox/.test(ua) ? 'Firefox' : /Chrome/.test(ua) ? 'Chrome' :
                       /Safari/.test(ua) ? 'Safari' : /MSIE|Trident/.test(ua) ? 'Explorer' : 'Other';
    }
};
