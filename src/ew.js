// Client script of the site: the functions and objects the pages' inline scripts call.

var ewForms = {};
var _width_multiplier = 9, _height_multiplier = 30; // rich-text editor pixels per textarea column and row

// Grid template rows stay hidden; highlighted and selected rows show their class.
(function () {
	var s = document.createElement("style");
	s.textContent = ".ewTemplate{display:none}.ewTableHighlightRow{background:#ffc}.ewTableSelectRow{background:#cdf}";
	document.getElementsByTagName("head")[0].appendChild(s);
})();

var ewLanguage = {
	phrases: { EnterRequiredField: "Please enter required field", ExportToEmail: "Email" },
	Phrase: function (key) { return this.phrases[key] || key; }
};

// Page object: pages assign ValidateForm and Form_CustomValidate
function ew_Page(name) {
	this.PageID = name;
}
ew_Page.prototype.ValidateRequired = true;
ew_Page.prototype.Form_CustomValidate = function (fobj) { return true; };

function ew_Form(id) {
	this.ID = id;
}

function ew_GetForm(id) {
	return document.getElementById(id) || document.forms[id];
}

// Text, select, textarea, or a radio/checkbox list (a collection of inputs)
function ew_HasValue(elm) {
	if (!elm.type && elm.length !== undefined) {
		for (var i = 0; i < elm.length; i++)
			if (ew_HasValue(elm[i])) return true;
		return false;
	}
	if (elm.type == "radio" || elm.type == "checkbox") return elm.checked;
	return elm.value != "";
}

function ew_OnError(page, elm, msg) {
	alert(msg);
	if (!elm.focus && elm.length) elm = elm[0];
	if (elm.focus) elm.focus();
	return false;
}

function ew_CheckEmail(value) {
	value = value.replace(/^\s+|\s+$/g, "");
	return value == "" || /^[\w.%+-]+@[\w.-]+\.[A-Za-z]{2,}$/.test(value);
}

function ew_CheckInteger(value) {
	return value == "" || /^\s*[+-]?\d+\s*$/.test(value);
}

function ew_PostAutoSuggest(fobj) {
}

function ew_Sort(e, url, type) {
	window.location.href = url;
}

// Row highlight and selection, with the classes the grid table names
function ew_RowClass(row, kind) {
	var tbl = row.parentNode;
	while (tbl.tagName != "TABLE") tbl = tbl.parentNode;
	return tbl.getAttribute("data-row" + kind + "class");
}

function ew_MouseOver(e, row) {
	row.classList.add(ew_RowClass(row, "highlight"));
}

function ew_MouseOut(e, row) {
	row.classList.remove(ew_RowClass(row, "highlight"));
}

function ew_Click(e, row) {
	if (!row.edit) row.classList.toggle(ew_RowClass(row, "select"));
}

// Adds a grid row: a copy of the template row (r0_..., class ewTemplate) with the next index
function ew_AddGridRow(link) {
	var tpl = document.querySelector("tr.ewTemplate");
	var kc = document.getElementById("key_count");
	var n = Number(kc.value) + 1;
	var row = tpl.cloneNode(false);
	row.innerHTML = tpl.innerHTML.replace(/\$rowindex\$/g, n);
	row.id = tpl.id.replace(/^r0_/, "r" + n + "_");
	row.setAttribute("data-rowindex", n);
	row.classList.remove("ewTemplate");
	if (!row.querySelector("[name='k" + n + "_action']")) {
		var act = document.createElement("input");
		act.type = "hidden";
		act.name = "k" + n + "_action";
		act.value = "insert";
		row.cells[0].appendChild(act);
	}
	tpl.parentNode.insertBefore(row, tpl);
	kc.value = n;
	// Scripts copied with innerHTML do not run: run them, then start the editors they push
	var e = ew_DHTMLEditors.length, s = row.getElementsByTagName("script");
	for (var i = 0; i < s.length; i++) eval(s[i].text);
	for (; e < ew_DHTMLEditors.length; e++) ew_DHTMLEditors[e].create();
}

// Grid insert/save links: validate, then post the form
function ew_SubmitForm(page, form) {
	ew_UpdateEditors();
	if (!page.ValidateRequired || page.ValidateForm(form))
		form.submit();
	return false;
}

// Rich-text editors (CKEditor, loaded by the master page): each page pushes a factory that replaces its
// textarea; they start once the page has loaded, except the grid template row's ($rowindex$).
var ew_DHTMLEditors = [];

function ew_DHTMLEditor(name, create) {
	this.name = name;
	this.active = false;
	this.create = create;
}

window.addEventListener("load", function () {
	for (var i = 0; i < ew_DHTMLEditors.length; i++)
		if (ew_DHTMLEditors[i].name.indexOf("$rowindex$") < 0) ew_DHTMLEditors[i].create();
});

// The editors are made with autoUpdateElement false: their text goes into the textareas before a form posts
// (a submit event, caught before the form's own onsubmit validates, or ew_SubmitForm).
function ew_UpdateEditors() {
	for (var i = 0; i < ew_DHTMLEditors.length; i++)
		if (ew_DHTMLEditors[i].active) CKEDITOR.instances[ew_DHTMLEditors[i].name].updateElement();
}

document.addEventListener("submit", ew_UpdateEditors, true);

function ew_ReadOnlyTextArea(id, w, h) {
}

function ew_Init() {
}
