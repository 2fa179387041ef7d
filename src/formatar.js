// Mask of the text fields (the pages add onkeypress="formatar(this, '##/##/####')"): while the user
// types, each mask character that is not '#' is written into the field at its place.
function formatar(campo, mascara) {
    var texto = mascara.substring(campo.value.length);
    if (texto.length > 0 && texto.charAt(0) != '#') {
        campo.value += texto.charAt(0);
    }
}

// onkeypress="return ValidaCampoNumerico(event);": lets only digits (and control keys) through.
function ValidaCampoNumerico(evento) {
    var tecla = evento.which || evento.keyCode;
    return tecla < 32 || (tecla >= 48 && tecla <= 57);
}

// onBlur="formataValorMonetario(this,'2');": writes the typed amount with that many decimals and a decimal comma.
function formataValorMonetario(campo, casas) {
    var valor = parseFloat(campo.value.replace(/\./g, '').replace(',', '.'));
    if (!isNaN(valor)) {
        campo.value = valor.toFixed(parseInt(casas, 10)).replace('.', ',');
    }
}

// onclick="fechatudo()" on the close buttons of the pop-up windows (reports, phases): closes the window.
function fechatudo() {
    window.close();
}

// Grids with a select-all box: the header box (ckHeader) calls selecionarTodos(this), each row's
// box (ckItem) calls desselecionarTodos(), which clears the header box.
function selecionarTodos(chk) {
    var caixas = chk.form.getElementsByTagName('input');
    for (var i = 0; i < caixas.length; i++) {
        if (caixas[i].type == 'checkbox' && /ckItem/.test(caixas[i].id)) caixas[i].checked = chk.checked;
    }
}

function desselecionarTodos() {
    var caixas = document.getElementsByTagName('input');
    for (var i = 0; i < caixas.length; i++) {
        if (caixas[i].type == 'checkbox' && /ckHeader/.test(caixas[i].id)) caixas[i].checked = false;
    }
}
