// Shared script of the offline HTML export. frmHTMLExport copies it to common/0.js and fills in the
// collection-type parts (the sort calls in resortCollectionTypes and the number of collection types).
// Used by list.html and index2.html (sortable tables, tabs, box sets) and by the profile and episode
// pages when crosslinks are exported (displayCrossLink).

var CollectionTypeCount = %CollectionTypeNumer%;

// Sorts the rows of a table's first tbody by one column. aTypes holds the sort type of each column:
// 'CaseInsensitiveString', 'String' or 'Number'. The header cells get an arrow image and sort on click.
function SortableTable(oTable, aTypes) {
  var oSelf = this;
  this.table = oTable;
  this.types = aTypes;
  this.sortColumn = null;
  this.descending = false;
  this.onsort = null;
  var aCells = oTable.tHead.rows[0].cells;
  for (var i = 0; i < aCells.length; i++) {
    var oImg = document.createElement('img');
    oImg.setAttribute('src', 'Images/blank.png');
    oImg.className = 'sortarrow';
    aCells[i].appendChild(oImg);
    aCells[i].onclick = (function (n) { return function () { oSelf.sort(n); }; })(i);
  }
}

// nColumn: column to sort by. bDescending: true/false, or null to toggle when the table is already
// sorted by that column (ascending otherwise). sSortType overrides the column's type.
SortableTable.prototype.sort = function (nColumn, bDescending, sSortType) {
  if (bDescending == null) {
    bDescending = (this.sortColumn == nColumn) ? !this.descending : false;
  }
  var sType = sSortType || this.types[nColumn];
  var oBody = this.table.tBodies[0];
  var aRows = [];
  for (var i = 0; i < oBody.rows.length; i++) aRows.push(oBody.rows[i]);
  aRows.sort(function (a, b) {
    var va = sortValue(a, nColumn, sType), vb = sortValue(b, nColumn, sType);
    return va < vb ? -1 : (va > vb ? 1 : 0);
  });
  if (bDescending) aRows.reverse();
  for (var j = 0; j < aRows.length; j++) oBody.appendChild(aRows[j]);
  this.sortColumn = nColumn;
  this.descending = bDescending;
  var aImgs = this.table.tHead.getElementsByTagName('img');
  for (var k = 0; k < aImgs.length; k++) {
    if (k == nColumn) {
      aImgs[k].setAttribute('src', bDescending ? 'Images/downsimple.png' : 'Images/upsimple.png');
    } else {
      aImgs[k].setAttribute('src', 'Images/blank.png');
    }
  }
  if (this.onsort) this.onsort();
};

// The title column (0) sorts by the hidden sort title in the third cell when the row has one.
function sortValue(oRow, nColumn, sType) {
  var nCell = (nColumn == 0 && oRow.cells.length > 2) ? 2 : nColumn;
  var sText = oRow.cells[nCell].textContent || oRow.cells[nCell].innerText || '';
  if (sType == 'Number') return parseFloat(sText) || 0;
  if (sType == 'CaseInsensitiveString') return sText.toLowerCase();
  return sText;
}

// Gives the visible rows of every collection table alternating classes.
function colourTables() {
  var aTables = getCollectionTables();
  for (var i = 0; i < aTables.length; i++) {
    var aRows = aTables[i].tBodies[0].rows;
    for (var j = 0; j < aRows.length; j++) aRows[j].className = (j % 2 == 0) ? 'even' : 'odd';
  }
}

// The collection tables of this page, in the order of the collection types.
function getCollectionTables() {
  var aResult = [];
  var aTables = document.getElementById('listing').getElementsByTagName('table');
  for (var i = 0; i < aTables.length && aResult.length < CollectionTypeCount; i++) {
    if (aTables[i].id.slice(-4) == 'list') aResult.push(aTables[i]);
  }
  return aResult;
}

// Shows the table of one collection type and marks its tab.
function changetab(nIndex) {
  var aTables = getCollectionTables();
  for (var i = 0; i < aTables.length; i++) aTables[i].style.display = (i == nIndex) ? '' : 'none';
  var aTabs = document.getElementById('menu').getElementsByTagName('li');
  for (var j = 0; j < aTabs.length; j++) aTabs[j].className = (j == nIndex) ? 'selected' : '';
}

// Marks the clicked title; the link itself opens the profile in the 'profiles' frame.
function jslink(oLink) {
  var aLinks = document.getElementById('listing').getElementsByTagName('a');
  for (var i = 0; i < aLinks.length; i++) aLinks[i].className = '';
  oLink.className = 'current';
  return true;
}

// Box sets: the children list of a box set row opens and closes with a twisty image.
function initBoxsets() {
  var aCells = document.getElementById('listing').getElementsByTagName('td');
  for (var i = 0; i < aCells.length; i++) {
    if (aCells[i].className != 'boxset') continue;
    var oList = aCells[i].getElementsByTagName('ul')[0];
    if (!oList) continue;
    oList.style.display = 'none';
    var oImg = document.createElement('img');
    oImg.setAttribute('src', 'Images/twisty-clsd.png');
    oImg.className = 'twisty';
    oImg.onclick = (function (oUl) {
      return function () {
        var bOpen = oUl.style.display == 'none';
        oUl.style.display = bOpen ? '' : 'none';
        this.setAttribute('src', bOpen ? 'Images/twisty-open.png' : 'Images/twisty-clsd.png');
      };
    })(oList);
    aCells[i].insertBefore(oImg, aCells[i].firstChild);
  }
}

// Sorts every collection table of the page holding the lists again in its current order (each call
// pair toggles twice). Called from index2.html's re-sort button.
function resortCollectionTypes() {
%CollectionTypes%
}

// Crosslinks: shows the profiles a person appears in. sName is 'person-' plus the crosslink name; the
// exported file crosslink/people-<first two letters>.js holds [{'name':["id", ...], ...}].
function displayCrossLink(sName) {
  var sKey = sName.replace(/^person-/, '');
  var oReq = new XMLHttpRequest();
  oReq.open('GET', '../crosslink/people-' + sKey.substr(0, 2) + '.js', false);
  oReq.send(null);
  var aIDs = eval('(' + oReq.responseText + ')')[0][sKey] || [];
  var sHTML = '<b>' + sKey.replace(/_/g, ' ') + '</b><br/>';
  for (var i = 0; i < aIDs.length; i++) {
    sHTML += '<a href="../Profiles/' + aIDs[i] + '.html">' + profileTitle(aIDs[i]) + '</a><br/>';
  }
  var oBox = document.getElementById('crosslink');
  if (!oBox) {
    oBox = document.createElement('div');
    oBox.id = 'crosslink';
    oBox.style.border = '1px solid #999';
    oBox.style.padding = '4px';
    oBox.style.marginTop = '8px';
    document.body.appendChild(oBox);
  }
  oBox.innerHTML = sHTML;
  oBox.scrollIntoView();
}

// The title of an exported profile page (its <title>), or the ID when the page has none.
function profileTitle(sID) {
  var oReq = new XMLHttpRequest();
  oReq.open('GET', '../Profiles/' + sID + '.html', false);
  oReq.send(null);
  var aMatch = /<title>([^<]*)<\/title>/i.exec(oReq.responseText);
  return (aMatch && aMatch[1] != '') ? aMatch[1] : sID;
}
