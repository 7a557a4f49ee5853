<img src="/covesR/design/coves.gif" width="130">
