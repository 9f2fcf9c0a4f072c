// Client script of GRNPaymentMarking.aspx: messages, dates, the supplier suggestions, the paid boxes,
// and the list's filter and paging. Plain JavaScript; the page loads no library.

// Shows a message that the server sends; kind is 'Warning', 'Info' or 'Error'.
function ShowError(kind, text) {
    alert(kind + ': ' + text);
}

// Lets the user set a read-only date box; the server checks the date.
function NewCal(id, format) {
    var box = document.getElementById(id);
    var value = prompt('Date (dd/mm/yyyy)', box.value);
    if (value !== null) {
        box.value = value.trim();
    }
}

// A row's fully paid and partly paid boxes exclude each other.
function CheckSelected(box) {
    if (!box.checked) {
        return;
    }
    var boxes = box.closest('tr').querySelectorAll('input[type=checkbox]');
    for (var i = 0; i < boxes.length; i++) {
        if (boxes[i] !== box) {
            boxes[i].checked = false;
        }
    }
}

// The suggestion list under the supplier box. It lies outside the UpdatePanel, so it outlives partial postbacks.
function supplierList() {
    var list = document.getElementById('divSupplierList');
    if (!list) {
        list = document.createElement('div');
        list.id = 'divSupplierList';
        list.style.cssText = 'position: absolute; z-index: 10; background: #fff; border: 1px solid #999; max-height: 200px; overflow-y: auto;';
        document.body.appendChild(list);
    }
    var box = document.getElementById('txtSupplierName').getBoundingClientRect();
    list.style.left = (box.left + window.pageXOffset) + 'px';
    list.style.top = (box.bottom + window.pageYOffset) + 'px';
    return list;
}

// Listens on the document, so that a supplier box rendered anew by a partial postback is served too.
document.addEventListener('input', function (e) {
    if (e.target.id !== 'txtSupplierName') {
        return;
    }
    var request = new XMLHttpRequest();
    request.open('POST', 'GRNPaymentMarking.aspx/LoadAjax');
    request.setRequestHeader('Content-Type', 'application/json; charset=utf-8');
    request.onload = function () {
        var list = supplierList();
        list.innerHTML = JSON.parse(request.responseText).d;
        list.style.display = 'block';
    };
    request.send(JSON.stringify({ paramData: { Type: 'Supplier', sFilter: e.target.value } }));
});

// A click anywhere closes the list, after a clicked suggestion has run.
document.addEventListener('click', function () {
    var list = document.getElementById('divSupplierList');
    if (list) {
        list.style.display = 'none';
    }
});

// Called by a clicked suggestion.
function InsertSupplier(name, code) {
    document.getElementById('txtSupplierName').value = name;
    document.getElementById('hidSupplierName').value = name;
    document.getElementById('hidSupplierCode').value = code;
    supplierList().style.display = 'none';
}

// Runs fn now, or once the page has loaded when the server's script block comes before the list.
function whenLoaded(fn) {
    if (document.readyState === 'loading') {
        document.addEventListener('DOMContentLoaded', fn);
    } else {
        fn();
    }
}

// Shows the given page, ten rows a page, of the list's rows that contain the filter's text, with page links under the table.
function showPage(page) {
    var table = document.getElementById('ItemTable');
    if (!table) {
        return;
    }
    var filter = document.getElementById('txtListFilter');
    var text = filter ? filter.value.toLowerCase() : '';
    var rows = Array.prototype.filter.call(table.querySelectorAll('tbody > tr'), function (row) {
        row.style.display = 'none';
        return row.textContent.toLowerCase().indexOf(text) >= 0;
    });
    rows.slice(page * 10, page * 10 + 10).forEach(function (row) {
        row.style.display = '';
    });
    var links = document.getElementById('divPageLinks');
    if (!links) {
        links = document.createElement('div');
        links.id = 'divPageLinks';
        links.style.clear = 'both';
        table.parentNode.insertBefore(links, table.nextSibling);
    }
    links.innerHTML = '';
    for (var i = 0; i * 10 < rows.length; i++) {
        var link = document.createElement('a');
        link.href = 'javascript:void(0)';
        link.textContent = i + 1;
        link.style.margin = '0 4px';
        link.style.fontWeight = i === page ? 'bold' : 'normal';
        link.onclick = showPage.bind(null, i);
        links.appendChild(link);
    }
}

function setPageNation() {
    whenLoaded(function () {
        showPage(0);
    });
}

// Puts a filter box in the list's header row; typing shows only the rows that contain its text.
function setDatatable() {
    whenLoaded(function () {
        var table = document.getElementById('ItemTable');
        if (!table || document.getElementById('txtListFilter')) {
            return;
        }
        var cell = document.createElement('th');
        cell.colSpan = 12;
        cell.innerHTML = '<div class="dataTables_filter">Search: <input type="text" id="txtListFilter" /></div>';
        table.tHead.rows[0].appendChild(cell);
        document.getElementById('txtListFilter').oninput = function () {
            showPage(0);
        };
    });
}
