// The book of libro.html: page 1 alone, then the pages two by two from pagine/N.jpg. A click on
// the left page of two or the left arrow turns back, a click elsewhere on the book or the right
// arrow turns forwards. opzioni.pages is the number of pages.
function Libro(opzioni) {
  var libro = document.getElementById('libro');
  var ultima = Math.floor(opzioni.pages / 2);
  var vista = 0;

  function mostra() {
    libro.innerHTML = '';
    var numeri = vista === 0 ? [1] : [2 * vista, 2 * vista + 1];
    numeri.forEach(function (n) {
      if (n > opzioni.pages) return;
      var pagina = document.createElement('img');
      pagina.src = 'pagine/' + n + '.jpg';
      pagina.alt = 'pagina ' + n;
      libro.appendChild(pagina);
    });
  }

  function gira(verso) {
    var nuova = vista + verso;
    if (nuova < 0 || nuova > ultima) return;
    vista = nuova;
    mostra();
  }

  libro.addEventListener('click', function (e) {
    gira(libro.children.length > 1 && e.target === libro.firstChild ? -1 : 1);
  });
  document.addEventListener('keydown', function (e) {
    if (e.key === 'ArrowRight') gira(1);
    if (e.key === 'ArrowLeft') gira(-1);
  });
  mostra();
}
