// Client script of the admin pages.

// Phrases that the pages' scripts show.
var ewLanguage = {
	Phrases: {
		"EnterRequiredField": "Please enter required field"
	},
	Phrase: function (id) {
		return this.Phrases[id] || id;
	}
};

// A page's object: its script sets ValidateRequired and ValidateForm on it.
function ew_Page(name) {
	this.Name = name;
	this.ValidateRequired = false;
}

// Goes to a column's sort URL; the server turns the order round on each visit.
function ew_Sort(e, url, type) {
	window.location.href = url;
}

// The class that the row's table names in data-<name>, such as data-rowhighlightclass.
function ew_RowClass(row, name) {
	var table = row.parentNode;
	while (table && table.tagName != "TABLE")
		table = table.parentNode;
	return table ? table.getAttribute("data-" + name) : null;
}

function ew_ToggleClass(row, cls, on) {
	var classes = row.className.split(" ").filter(function (c) { return c && c != cls; });
	if (on)
		classes.push(cls);
	row.className = classes.join(" ");
}

function ew_MouseOver(e, row) {
	ew_ToggleClass(row, ew_RowClass(row, "rowhighlightclass"), true);
}

function ew_MouseOut(e, row) {
	ew_ToggleClass(row, ew_RowClass(row, "rowhighlightclass"), false);
}

// A click selects the row, a second click deselects it.
function ew_Click(e, row) {
	var cls = ew_RowClass(row, "rowselectclass");
	ew_ToggleClass(row, cls, (" " + row.className + " ").indexOf(" " + cls + " ") < 0);
}

function ew_HasValue(elm) {
	return elm.value.replace(/^\s+|\s+$/g, "") != "";
}

// Tells the user what is wrong with a field and puts the cursor there; the form is not sent.
function ew_OnError(page, elm, msg) {
	alert(msg);
	if (elm.focus)
		elm.focus();
	return false;
}

// An empty value passes: ew_HasValue checks for one.
function ew_CheckInteger(value) {
	return value == "" || /^[+-]?\d+$/.test(value);
}
