// slider.js - sliders of exported pages.
// new Slider(knob, canvas, value, ref, zero, full, fieldZero, fieldFull, mask, weight, vertical,
//            decimals, flag): the knob runs over 200 * weight pixels of the canvas; releasing it
// sends the field value of its position with AO_SET. updateXPosition / updateYPosition place it
// from the polled status.

function Slider(knobId, canvasId, valueId, ref, zero, full, fieldZero, fieldFull, mask, weight, vertical, decimals, flag) {
    var self = this;
    this.knob = document.getElementById(knobId);
    this.canvas = document.getElementById(canvasId);
    this.value = document.getElementById(valueId);
    this.ref = ref;
    this.zero = zero;
    this.full = full;
    this.fieldZero = fieldZero;
    this.fieldFull = fieldFull;
    this.mask = mask;
    this.track = 200 * weight;
    this.size = 32 * weight;
    this.vertical = vertical;
    this.decimals = decimals;
    this.flag = flag;
    this.left = parseInt(this.knob.style.left, 10);
    this.top = parseInt(this.canvas.style.top, 10);
    this.dragging = false;
    this.pos = 0;

    var ctx = this.canvas.getContext ? this.canvas.getContext('2d') : null;
    if (ctx) {
        ctx.fillStyle = '#808080';
        if (vertical) ctx.fillRect(this.size / 2 - 2, this.size / 2, 4, this.track);
        else ctx.fillRect(this.size / 2, this.size / 2 - 2, this.track, 4);
    }

    function start(e) {
        if (!CommandEnabled(self.flag)) {
            alert(warningMsg);
            return;
        }
        self.dragging = true;
        move(e);
        if (e.preventDefault) e.preventDefault();
    }
    function move(e) {
        if (!self.dragging) return;
        var p = e.touches ? e.touches[0] : e;
        var r = self.canvas.getBoundingClientRect();
        var pos = self.vertical ? p.clientY - r.top - self.size / 2 : p.clientX - r.left - self.size / 2;
        self.place(Math.max(0, Math.min(self.track, pos)));
        if (e.preventDefault) e.preventDefault();
    }
    function stop() {
        if (!self.dragging) return;
        self.dragging = false;
        var frac = self.fraction();
        SendValue(self.ref, Math.round(self.fieldZero + frac * (self.fieldFull - self.fieldZero)), self.mask);
    }
    var parts = [this.knob, this.canvas];
    for (var i = 0; i < parts.length; i++) {
        parts[i].onmousedown = start;
        parts[i].ontouchstart = start;
    }
    document.addEventListener('mousemove', move, false);
    document.addEventListener('touchmove', move, false);
    document.addEventListener('mouseup', stop, false);
    document.addEventListener('touchend', stop, false);
}

Slider.prototype.fraction = function () {
    return this.vertical ? 1 - this.pos / this.track : this.pos / this.track;
};

Slider.prototype.place = function (pos) {
    this.pos = pos;
    if (this.vertical) this.knob.style.top = Math.round(this.top + pos) + 'px';
    else this.knob.style.left = Math.round(this.left + pos) + 'px';
    this.value.innerHTML = (this.zero + this.fraction() * (this.full - this.zero)).toFixed(this.decimals);
};

Slider.prototype.updateXPosition = function (pos) {
    if (!this.dragging && !isNaN(pos)) this.place(Math.max(0, Math.min(this.track, pos)));
};

Slider.prototype.updateYPosition = Slider.prototype.updateXPosition;
