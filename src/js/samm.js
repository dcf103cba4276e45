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
// Lets a number box take only digits and, unless p_entero, the decimal separator (p_sep, else ',').
function pulsaNumero(e, id, p_entero, p_negativo, p_sep) {
  e = e || window.event;
  var k = e.which || e.keyCode;
  if (k < 32) return true;
  var c = String.fromCharCode(k);
  var ok = (c >= '0' && c <= '9') || (!p_entero && (p_sep || ',').indexOf(c) >= 0) || (p_negativo && c == '-');
  if (!ok && e.preventDefault) e.preventDefault();
  return ok;
}
// Two yes/no lists that exclude each other: "yes" in the clicked list sets the other to "no".
function cambiarperfil(idMarcada, idOtra) {
  var m = document.getElementById(idMarcada), o = document.getElementById(idOtra);
  if (!m || !o) return;
  var si = m.querySelector('input:checked');
  if (!si || (si.value != '1' && si.value.toLowerCase() != 'true')) return;
  var opciones = o.querySelectorAll('input');
  for (var i = 0; i < opciones.length; i++) {
    var v = opciones[i].value.toLowerCase();
    opciones[i].checked = (v == '0' || v == 'false');
  }
}
// Enter anywhere on the page (but in a text area) clicks the form's save button.
function restaurar_enter(idBoton) {
  document.onkeypress = function (e) {
    e = e || window.event;
    var t = e.target || e.srcElement;
    if ((e.which || e.keyCode) != 13 || (t && t.tagName == 'TEXTAREA')) return true;
    var b = document.getElementById(idBoton);
    if (b) b.click();
    return false;
  };
}
// Enter on the save button clicks it once and clears the message label, if given.
function eval_enter(e, idBoton, idMensaje) {
  e = e || window.event;
  if ((e.which || e.keyCode) != 13) return true;
  var l = idMensaje ? document.getElementById(idMensaje) : null;
  if (l) l.innerHTML = '';
  var b = document.getElementById(idBoton);
  if (b) b.click();
  return false;
}
// Third parties: a prospect (no other role) needs only name, contact and phone; any other role
// needs the full set. Switches the validators and the labels' style on the client, as the server does.
function obligatoriosTipoTercero(rblCliente, rblProveedor, rblFabricante, rblTransportador, rblProspecto,
    rfvNombreCorto, rfvDireccion, rfvCliente, rfvProveedor, rfvTransportador, rfvFabricante, rfvNit,
    rfvZona, rfvEstado, rfvNaturaleza, rfvContacto, lblNombreCorto, lblNit, lblZona, lblEstado,
    lblNaturaleza, lblDireccion, lblContacto, lblCliente, lblFabricante, lblProveedor, lblTransportador, revNit) {
  function valor(id) { var l = document.getElementById(id); var c = l ? l.querySelector('input:checked') : null; return c ? c.value : ''; }
  function activar(id, si) { var v = document.getElementById(id); if (v && typeof ValidatorEnable == 'function') ValidatorEnable(v, si); }
  function estilo(id, obligatorio) { var l = document.getElementById(id); if (l) l.className = obligatorio ? 'lblobligatorio' : 'lbl'; }
  var otros = [rblCliente, rblProveedor, rblFabricante, rblTransportador].every(function (id) { return valor(id) == '0' || valor(id) == ''; });
  var normal = !(otros && valor(rblProspecto) == '1');
  [rfvNombreCorto, rfvNit, rfvZona, rfvEstado, rfvNaturaleza, rfvDireccion, rfvCliente, rfvProveedor, rfvTransportador, rfvFabricante].forEach(function (id) { activar(id, normal); });
  if (!normal) activar(revNit, false);
  [lblNombreCorto, lblNit, lblZona, lblEstado, lblNaturaleza, lblDireccion].forEach(function (id) { estilo(id, normal); });
  [lblCliente, lblFabricante, lblProveedor, lblTransportador].forEach(function (id) { estilo(id, normal); });
  estilo(lblContacto, !normal);
  activar(rfvContacto, !normal);
}
