<br>
<br>
<br>
<div id="Div1" style="LEFT: 5px; POSITION: absolute; TOP: 60px"><img src="/covesR/design/coves.gif" width="130"></div>
