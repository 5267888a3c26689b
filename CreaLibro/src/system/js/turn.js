// Blank placeholder: libro.html does not load this file (see README).
