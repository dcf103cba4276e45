// Client helpers the forms call from their attributes.
function s_mostrarBocadillo(e, texto) {
  var b = document.getElementById('tbl_bocadillo');
  if (!b) return;
  b.innerHTML = texto;
  b.style.display = 'block';
  b.style.left = ((e && e.pageX) || 0) + 10 + 'px';
  b.style.top = ((e && e.pageY) || 0) + 10 + 'px';
}
function ocultar(id) { var o = document.getElementById(id); if (o) o.style.display = 'none'; }
function ocultar_bocadillo() { ocultar('tbl_bocadillo'); }
