// Client side of Lorlano.Net.StateBag: holds the page's state object, read from the hidden input
// (or from the data item of a partial update), and writes it back as JSON when the form is submitted.
Type.registerNamespace("Lorlano.Net");

Lorlano.Net.StateBag = function (element) {
    Lorlano.Net.StateBag.initializeBase(this, [element]);
    this._updateMode = 1;
    this._clientID = null;
    this._state = null;
    this._pageLoadingHandler = null;
};

Lorlano.Net.StateBag.prototype = {
    initialize: function () {
        Lorlano.Net.StateBag.callBaseMethod(this, "initialize");
        this._readState(this.get_element().value);
        if (Sys.WebForms && Sys.WebForms.PageRequestManager) {
            this._pageLoadingHandler = Function.createDelegate(this, this._onPageLoading);
            Sys.WebForms.PageRequestManager.getInstance().add_pageLoading(this._pageLoadingHandler);
        }
    },

    dispose: function () {
        if (this._pageLoadingHandler) {
            Sys.WebForms.PageRequestManager.getInstance().remove_pageLoading(this._pageLoadingHandler);
            this._pageLoadingHandler = null;
        }
        Lorlano.Net.StateBag.callBaseMethod(this, "dispose");
    },

    _readState: function (json) {
        this._state = json ? Sys.Serialization.JavaScriptSerializer.deserialize(json) : {};
    },

    _onPageLoading: function (sender, args) {
        var item = args.get_dataItems()[this._clientID];
        if (item !== undefined && item !== null) {
            this._readState(item);
        }
    },

    _onSubmitHandler: function () {
        this.get_element().value = Sys.Serialization.JavaScriptSerializer.serialize(this._state);
        return true;
    },

    get_state: function () { return this._state; },
    set_state: function (value) { this._state = value; },
    get_updateMode: function () { return this._updateMode; },
    set_updateMode: function (value) { this._updateMode = value; },
    get_clientID: function () { return this._clientID; },
    set_clientID: function (value) { this._clientID = value; }
};

Lorlano.Net.StateBag.registerClass("Lorlano.Net.StateBag", Sys.UI.Control);

if (typeof (Sys) !== "undefined") Sys.Application.notifyScriptLoaded();
