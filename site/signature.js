// Signature pad shared by WOSign.aspx and WOSummary.aspx: strokes drawn with mouse or touch on
// a canvas, read back as SVG markup and as a PNG data URL.
function SignaturePad(canvas) {
    var ctx = canvas.getContext('2d'), strokes = [], current = null;
    ctx.lineWidth = 2;
    ctx.lineCap = 'round';
    ctx.strokeStyle = '#000';

    function point(e) {
        var r = canvas.getBoundingClientRect(), t = e.touches ? e.touches[0] : e;
        return [Math.round((t.clientX - r.left) * canvas.width / r.width), Math.round((t.clientY - r.top) * canvas.height / r.height)];
    }
    function start(e) {
        e.preventDefault();
        current = [point(e)];
        strokes.push(current);
    }
    function move(e) {
        if (!current) return;
        e.preventDefault();
        var p = point(e), last = current[current.length - 1];
        current.push(p);
        ctx.beginPath();
        ctx.moveTo(last[0], last[1]);
        ctx.lineTo(p[0], p[1]);
        ctx.stroke();
    }
    function end() { current = null; }
    canvas.addEventListener('mousedown', start);
    canvas.addEventListener('mousemove', move);
    window.addEventListener('mouseup', end);
    canvas.addEventListener('touchstart', start);
    canvas.addEventListener('touchmove', move);
    canvas.addEventListener('touchend', end);

    this.isEmpty = function () { return strokes.length === 0; };
    this.clear = function () {
        strokes = [];
        ctx.clearRect(0, 0, canvas.width, canvas.height);
    };
    this.toSVG = function () {
        var paths = strokes.map(function (s) {
            return '<path d="M ' + s.map(function (p) { return p[0] + ' ' + p[1]; }).join(' L ') + '" />';
        });
        return '<svg xmlns="http://www.w3.org/2000/svg" width="' + canvas.width + '" height="' + canvas.height +
            '" viewBox="0 0 ' + canvas.width + ' ' + canvas.height + '"><g fill="none" stroke="#000" stroke-width="2" stroke-linecap="round">' + paths.join('') + '</g></svg>';
    };
    // The drawing on white, as the JPEG it becomes has no transparency.
    this.toPNG = function () {
        var copy = document.createElement('canvas');
        copy.width = canvas.width;
        copy.height = canvas.height;
        var c = copy.getContext('2d');
        c.fillStyle = '#fff';
        c.fillRect(0, 0, copy.width, copy.height);
        c.drawImage(canvas, 0, 0);
        return copy.toDataURL('image/png');
    };
}
