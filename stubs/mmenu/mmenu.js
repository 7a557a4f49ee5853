// Stand-in for the outside menu script /covesR/js/MenuArriba/mmenu.js: the menus' calls only
// (menuname, mm_style, aI, drawMenus). drawMenus shows each menu as a line of links at the top of the page.
if (!window.menuname) {
  var _menus = {}, _orden = [], _actual = null;
  var mm_style = function () {};
  // The styles the menus name were defined in text that is not in the repository.
  var menustyle = new mm_style(), vertStyle = new mm_style(), notStyle = new mm_style();
  var menuname = function (nombre) {
    this.nombre = nombre; this.items = [];
    this.style = this.top = this.left = this.margin = this.padding = this.extender = this.alwaysvisible =
      this.orientation = this.overflow = this.overflowy = this.bordercolor = null;
    if (!_menus[nombre]) _orden.push(nombre);
    _menus[nombre] = _actual = this;
  };
  var aI = function (texto) {
    var item = {};
    texto.split(";").forEach(function (par) {
      var i = par.indexOf("=");
      if (i > 0) item[par.substring(0, i)] = par.substring(i + 1);
    });
    if (_actual) _actual.items.push(item);
  };
  var drawMenus = function () {
    if (!document.body) { document.addEventListener("DOMContentLoaded", drawMenus); return; }
    var div = document.getElementById("mmenu") || document.body.insertBefore(document.createElement("div"), document.body.firstChild);
    div.id = "mmenu"; div.innerHTML = "";
    _orden.forEach(function (nombre) {
      var m = _menus[nombre], p = div.appendChild(document.createElement("div"));
      if (!m.items.length) return;
      p.id = "menu_" + nombre; p.appendChild(document.createElement("b")).textContent = nombre + ": ";
      m.items.forEach(function (item) {
        var url = item.url || (item.showmenu ? "#menu_" + item.showmenu : "");
        var e = p.appendChild(document.createElement(url ? "a" : "span"));
        if (url) e.href = url;
        e.textContent = item.text; p.appendChild(document.createTextNode(" | "));
      });
    });
  };
}
