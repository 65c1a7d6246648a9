// top_up-min.js - popup pages of exported pages.
// A link <a href="page.htm" toptions="type=iframe, width=W, height=H, overlayClose=1, shaded=1,
// title=T"> opens page.htm in a frame of W x H over the page instead of replacing it. The
// pictures come from images_path given in the src of this script (the site's topup folder).

var TopUp = {
    path: 'topup/',

    init: function () {
        var scripts = document.getElementsByTagName('script');
        for (var i = 0; i < scripts.length; i++) {
            var m = /top_up-min\.js\?images_path=([^&]*)/.exec(scripts[i].getAttribute('src') || '');
            if (m) TopUp.path = m[1];
        }
        var links = document.getElementsByTagName('a');
        for (var j = 0; j < links.length; j++) {
            if (links[j].getAttribute('toptions')) links[j].onclick = TopUp.click;
        }
    },

    options: function (text) {
        var o = {}, parts = text.split(',');
        for (var i = 0; i < parts.length; i++) {
            var kv = parts[i].split('=');
            if (kv.length == 2) o[kv[0].replace(/\s/g, '')] = kv[1].replace(/^\s+|\s+$/g, '');
        }
        return o;
    },

    click: function (e) {
        TopUp.open(this.getAttribute('href'), TopUp.options(this.getAttribute('toptions')));
        if (e && e.preventDefault) e.preventDefault();
        return false;
    },

    open: function (url, o) {
        TopUp.close();
        var w = parseInt(o.width, 10) || 400, h = parseInt(o.height, 10) || 300;
        var shade = document.createElement('div');
        shade.id = 'top_up_shade';
        shade.style.cssText = 'position:fixed;left:0;top:0;width:100%;height:100%;z-index:1000;' +
            'background:' + (o.shaded == '1' ? 'rgba(0,0,0,0.6)' : 'transparent');
        if (o.overlayClose == '1') shade.onclick = TopUp.close;
        var box = document.createElement('div');
        box.id = 'top_up_box';
        box.style.cssText = 'position:fixed;left:50%;top:50%;z-index:1001;padding:8px;' +
            'margin-left:' + (-w / 2 - 8) + 'px;margin-top:' + (-h / 2 - 20) + 'px;' +
            'background:#ffffff url(' + TopUp.path + 'dashboard/middle.png);border-radius:6px;';
        box.innerHTML = '<div style="height:24px;font:bold 14px Arial">' + (o.title || '') +
            '<img src="' + TopUp.path + 'dashboard/close_link.png" alt="x" style="float:right;cursor:pointer"' +
            ' onclick="TopUp.close()"/></div>' +
            '<iframe src="' + url + '" style="width:' + w + 'px;height:' + h + 'px;border:0;' +
            'background:url(' + TopUp.path + 'loader.gif) no-repeat center"></iframe>';
        document.body.appendChild(shade);
        document.body.appendChild(box);
    },

    close: function () {
        var ids = ['top_up_box', 'top_up_shade'];
        for (var i = 0; i < ids.length; i++) {
            var el = document.getElementById(ids[i]);
            if (el) el.parentNode.removeChild(el);
        }
    }
};

if (document.readyState == 'complete') TopUp.init();
else window.addEventListener('load', TopUp.init, false);
