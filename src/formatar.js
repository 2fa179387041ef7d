// Mask of the text fields (the pages add onkeypress="formatar(this, '##/##/####')"): while the user
// types, each mask character that is not '#' is written into the field at its place.
function formatar(campo, mascara) {
    var texto = mascara.substring(campo.value.length);
    if (texto.length > 0 && texto.charAt(0) != '#') {
        campo.value += texto.charAt(0);
    }
}
