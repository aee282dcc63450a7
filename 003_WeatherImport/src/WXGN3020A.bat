cd %~dp0
START "" "WXGN3020.exe"
