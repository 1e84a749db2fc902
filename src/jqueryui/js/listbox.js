// Lists the groups or categories whose name holds the text typed in txtGroup or txtCategory; picking one fills its hidden code.
(function () {
    var boxes = { txtGroup: 'hdnGroup', txtCategory: 'hdnCategory' }, list;
    document.addEventListener('input', function (e) {
        var box = e.target, hidden = boxes[box.id];
        if (!hidden) return;
        document.getElementById(hidden).value = '';
        if (list) list.remove();
        if (!box.value) return;
        var xhr = new XMLHttpRequest(), text = box.value;
        xhr.open('GET', 'Lookup.ashx?list=' + box.id + '&text=' + encodeURIComponent(text));
        xhr.onload = function () {
            if (text != box.value) return;
            if (list) list.remove();
            list = document.createElement('div');
            list.className = 'listbox';
            JSON.parse(xhr.responseText).forEach(function (item) {
                var option = list.appendChild(document.createElement('div'));
                option.textContent = item.Name;
                option.onclick = function () { box.value = item.Name; document.getElementById(hidden).value = item.Code; list.remove(); };
            });
            box.parentNode.appendChild(list);
        };
        xhr.send();
    });
})();
