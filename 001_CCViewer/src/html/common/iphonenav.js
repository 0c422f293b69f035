// Navigation of the export's mobile page (iphone.html): shows the list whose id is in the address's
// '#' part, or the list marked selected='true', and puts its title in the toolbar.
function showPage() {
  var aLists = document.getElementsByTagName('ul');
  var sID = location.hash.replace('#', '');
  var oShown = null;
  for (var i = 0; i < aLists.length; i++) {
    if (sID != '' ? aLists[i].id == sID : aLists[i].getAttribute('selected') == 'true') oShown = aLists[i];
  }
  if (!oShown) return;
  for (var j = 0; j < aLists.length; j++) aLists[j].className = (aLists[j] == oShown) ? 'current' : '';
  document.getElementById('pageTitle').innerHTML = oShown.getAttribute('title');
  var oHome = document.getElementById('homeButton');
  if (oHome) oHome.style.display = (oShown.getAttribute('selected') == 'true') ? 'none' : '';
}
