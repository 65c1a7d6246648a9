// colorpicker.js - colour pickers of exported pages.
// new ColorPicker(canvas, value, 'ref,n', image, flag) draws the picker image (img/lcPicker.png or
// img/ccPicker.png) on its canvas; a touch sends the colour under the finger as
// AO_SET.cgi?ref=r,g,b;n. drawBorder / drawCrown show the polled colour around a picker.

function ColorPicker(canvasId, valueId, target, img, flag) {
    var self = this;
    var parts = target.split(',');
    this.canvas = document.getElementById(canvasId);
    this.value = document.getElementById(valueId);
    this.ref = parts[0];
    this.n = parts.length > 1 ? parts[1] : '1';
    this.flag = flag;
    this.ctx = this.canvas.getContext('2d');
    this.ctx.drawImage(img, 0, 0, this.canvas.width, this.canvas.height);

    function pick(e) {
        if (!CommandEnabled(self.flag)) {
            alert(warningMsg);
            return;
        }
        var p = e.touches ? e.touches[0] : e;
        var r = self.canvas.getBoundingClientRect();
        var x = Math.floor((p.clientX - r.left) * self.canvas.width / r.width);
        var y = Math.floor((p.clientY - r.top) * self.canvas.height / r.height);
        var d = self.ctx.getImageData(x, y, 1, 1).data;
        if (d[3] == 0) return;
        var rgb = d[0] + ',' + d[1] + ',' + d[2];
        self.value.innerHTML = rgb;
        newAJAXCommand('/AO_SET.cgi?' + self.ref + '=' + rgb + ';' + self.n);
        if (e.preventDefault) e.preventDefault();
    }
    this.canvas.onmousedown = pick;
    this.canvas.ontouchstart = pick;
}

function drawBorder(canvas, color) {
    if (!canvas || !canvas.getContext) return;
    var ctx = canvas.getContext('2d');
    ctx.strokeStyle = color;
    ctx.lineWidth = 8;
    ctx.strokeRect(4, 4, canvas.width - 8, canvas.height - 8);
}

function drawCrown(canvas, color) {
    if (!canvas || !canvas.getContext) return;
    var ctx = canvas.getContext('2d');
    ctx.clearRect(0, 0, canvas.width, canvas.height);
    ctx.strokeStyle = color;
    ctx.lineWidth = 8;
    ctx.beginPath();
    ctx.arc(canvas.width / 2, canvas.height / 2, canvas.width / 2 - 4, 0, 2 * Math.PI);
    ctx.stroke();
}
