// Stand-in for the calendar control library that can't be had here: the client script of its calendar
// and date picker.
var UltimateCalendar_Box = {};

function UltimateDatePicker_Open(boxId, calendarId) {
    var box = document.getElementById(boxId), popup = document.getElementById(calendarId + '_popup');
    var place = box.getBoundingClientRect();
    UltimateCalendar_Box[calendarId] = box;
    popup.style.left = (place.left + window.scrollX) + 'px';
    popup.style.top = (place.bottom + window.scrollY) + 'px';
    popup.style.display = 'block';
}

function UltimateDatePicker_SetDateFormat(boxId, format) {
    document.getElementById(boxId).setAttribute('data-format', format);
}

function UltimateDatePicker_Format(date, format) {
    var parts = { yyyy: date.getFullYear(), yy: String(date.getFullYear()).slice(-2), MM: ('0' + (date.getMonth() + 1)).slice(-2),
        M: date.getMonth() + 1, dd: ('0' + date.getDate()).slice(-2), d: date.getDate() };
    return format.replace(/yyyy|yy|MM|M|dd|d/g, function (part) { return parts[part]; });
}

// A day picked in a calendar that a picker opened goes into that picker's box; in any other calendar
// it is selected or unselected (in a single-day calendar it replaces the day picked before), and the
// selection waits in the hidden field for the next postback.
function UltimateCalendar_Click(link, calendarId, days) {
    var date = new Date(2000, 0, 1 + days), box = UltimateCalendar_Box[calendarId];
    if (box) {
        box.value = UltimateDatePicker_Format(date, box.getAttribute('data-format'));
        document.getElementById(calendarId + '_popup').style.display = 'none';
        box.dispatchEvent(new Event('change', { bubbles: true }));
        return;
    }
    var field = document.getElementById(calendarId + '_sel');
    var list = field.value ? field.value.split(',') : [], at = list.indexOf(String(days));
    if (at < 0 && field.getAttribute('data-single')) {
        var cells = document.getElementById(calendarId).getElementsByTagName('td');
        for (var i = 0; i < cells.length; i++)
            if (cells[i].style.backgroundColor == 'silver') cells[i].style.backgroundColor = '';
        list = [];
    }
    if (at < 0) list.push(days); else list.splice(at, 1);
    field.value = list.join(',');
    link.parentNode.style.backgroundColor = at < 0 ? 'silver' : '';
    field.dispatchEvent(new CustomEvent('change', { detail: date }));
}
