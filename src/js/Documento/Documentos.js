// Client helpers of the document forms (the request and rental forms register this file).

// On a change of subtype: a subtype that loads the requester (its id is in p_str_ids, a comma
// list) fills the requester's name, position and email with the signed-in user's; any other
// subtype clears the name.
function s_actualizarDocumento(idLista, p_str_ids, idSolicitante, idCargo, idEmail, nombre, cargo, email) {
  var l = document.getElementById(idLista);
  if (!l) return;
  var s = document.getElementById(idSolicitante), c = document.getElementById(idCargo), e = document.getElementById(idEmail);
  if (l.value != '' && (',' + p_str_ids + ',').indexOf(',' + l.value + ',') >= 0) {
    if (s) s.value = nombre;
    if (c) c.value = cargo;
    if (e) e.value = email;
  } else if (s) {
    s.value = '';
  }
}

// The document date (dd/mm/yyyy) changed: the deadline moves by as many days as the date moved
// from the one kept in the copy box, which then takes the new date.
function recalcularFechaLimite(idFecha, idLimite, idCopia) {
  function leer(v) { var p = (v || '').split('/'); return p.length == 3 ? new Date(p[2], p[1] - 1, p[0]) : null; }
  function z(n) { return (n < 10 ? '0' : '') + n; }
  var f = document.getElementById(idFecha), l = document.getElementById(idLimite), c = document.getElementById(idCopia);
  if (!f || !l || !c) return;
  var nueva = leer(f.value), antes = leer(c.value), limite = leer(l.value);
  if (nueva && antes && limite) {
    limite.setDate(limite.getDate() + Math.round((nueva - antes) / 86400000));
    l.value = z(limite.getDate()) + '/' + z(limite.getMonth() + 1) + '/' + limite.getFullYear();
  }
  c.value = f.value;
}
