// For onkeypress: lets letters and spaces through and stops any other character.
function ValidAlphabet(event) {
    return /^[A-Za-z ]$/.test(String.fromCharCode(event.charCode));
}
