// Stand-in for the AjaxControlToolkit library: the client behaviours of its extenders.
Type.registerNamespace('AjaxControlToolkit');

AjaxControlToolkit.define = function (name, props, methods) {
    var type = function (element) {
        type.initializeBase(this, [element]);
    };
    for (var i = 0; i < props.length; i++) {
        (function (p) {
            methods['get_' + p] = function () { return this['_' + p]; };
            methods['set_' + p] = function (value) { this['_' + p] = value; };
        })(props[i]);
    }
    type.prototype = methods;
    type.registerClass('AjaxControlToolkit.' + name, Sys.UI.Behavior);
    AjaxControlToolkit[name] = type;
};

AjaxControlToolkit.define('ModalPopupBehavior',
    ['popupId', 'backgroundCssClass', 'okId', 'cancelId', 'onOkScript', 'onCancelScript', 'dropShadow', 'shown'], {
    initialize: function () {
        Sys.UI.Behavior.prototype.initialize.call(this);
        var me = this;
        this._popup = $get(this._popupId);
        if (!this._popup) return;
        this._background = document.createElement('div');
        this._background.className = this._backgroundCssClass || '';
        this._background.style.cssText = 'display:none;position:fixed;left:0;top:0;width:100%;height:100%;z-index:10000;';
        this._popup.parentNode.insertBefore(this._background, this._popup);
        this._popup.style.display = 'none';
        if (this._dropShadow) this._popup.style.boxShadow = '5px 5px 8px #666';
        var hook = function (id, script) {
            var control = id ? $get(id) : null;
            if (control) $addHandler(control, 'click', function (e) {
                e.preventDefault();
                me.hide();
                if (script) eval(script);
            });
        };
        hook(this._okId, this._onOkScript);
        if (this._cancelId !== this._okId) hook(this._cancelId, this._onCancelScript);
        var target = this.get_element();
        if (target !== this._popup && target.type !== 'hidden') {
            $addHandler(target, 'click', function (e) { e.preventDefault(); me.show(); });
        }
        this._popup.style.display = 'none';
        if (this._shown) this.show();
    },
    show: function () {
        if (!this._popup) return;
        var p = this._popup;
        this._background.style.display = 'block';
        p.style.display = 'block';
        p.style.position = 'fixed';
        p.style.zIndex = 10001;
        p.style.left = Math.max(0, (window.innerWidth - p.offsetWidth) / 2) + 'px';
        p.style.top = Math.max(0, (window.innerHeight - p.offsetHeight) / 2) + 'px';
    },
    hide: function () {
        if (!this._popup) return;
        this._popup.style.display = 'none';
        this._background.style.display = 'none';
    }
});

AjaxControlToolkit.define('CalendarBehavior', ['buttonId'], {
    initialize: function () {
        Sys.UI.Behavior.prototype.initialize.call(this);
        var me = this, box = this.get_element();
        var open = function () { me.open(); };
        $addHandler(box, 'click', open);
        var button = this._buttonId ? $get(this._buttonId) : null;
        if (button) $addHandler(button, 'click', function (e) { e.preventDefault(); open(); });
    },
    open: function () {
        var box = this.get_element();
        var d = new Date(box.value);
        if (isNaN(d.getTime())) d = new Date();
        this._month = new Date(d.getFullYear(), d.getMonth(), 1);
        if (!this._panel) {
            this._panel = document.createElement('div');
            this._panel.style.cssText = 'position:absolute;z-index:10002;background:#fff;border:1px solid #888;padding:4px;font:12px Verdana;';
            box.parentNode.insertBefore(this._panel, box.nextSibling);
        }
        this._panel.style.display = 'block';
        this.draw();
    },
    draw: function () {
        var me = this, m = this._month, panel = this._panel;
        panel.innerHTML = '';
        var head = document.createElement('div');
        var step = function (text, delta) {
            var a = document.createElement('a');
            a.href = '#'; a.innerHTML = text; a.style.padding = '0 6px';
            a.onclick = function () { me._month = new Date(m.getFullYear(), m.getMonth() + delta, 1); me.draw(); return false; };
            return a;
        };
        head.appendChild(step('&lt;', -1));
        head.appendChild(document.createTextNode((m.getMonth() + 1) + '/' + m.getFullYear()));
        head.appendChild(step('&gt;', 1));
        panel.appendChild(head);
        var table = document.createElement('table'), row = table.insertRow(-1);
        for (var b = 0; b < m.getDay(); b++) row.insertCell(-1);
        var days = new Date(m.getFullYear(), m.getMonth() + 1, 0).getDate();
        for (var day = 1; day <= days; day++) {
            if (row.cells.length === 7) row = table.insertRow(-1);
            var a = document.createElement('a');
            a.href = '#'; a.innerHTML = day;
            a.onclick = (function (n) { return function () { me.pick(n); return false; }; })(day);
            row.insertCell(-1).appendChild(a);
        }
        panel.appendChild(table);
    },
    pick: function (day) {
        var box = this.get_element(), m = this._month;
        this._panel.style.display = 'none';
        box.value = (m.getMonth() + 1) + '/' + day + '/' + m.getFullYear();
        var e = document.createEvent('HTMLEvents');
        e.initEvent('change', true, false);
        box.dispatchEvent(e);
    }
});

AjaxControlToolkit.define('DropShadowBehavior', [], {
    initialize: function () {
        Sys.UI.Behavior.prototype.initialize.call(this);
        this.get_element().style.boxShadow = '4px 4px 6px #888';
    }
});

AjaxControlToolkit.define('RoundedCornersBehavior', [], {
    initialize: function () {
        Sys.UI.Behavior.prototype.initialize.call(this);
        this.get_element().style.borderRadius = '5px';
    }
});

if (typeof (Sys) !== 'undefined') Sys.Application.notifyScriptLoaded();
