#!/usr/bin/env bash
# Compila y abre el programa: bash scripts/iniciar.sh [btnOrd|frmCrt_AltaMovimientos|frmCrt_Gpo|frmCrt_ManPrm|/compra]
source "$(dirname "$0")/servicios.sh"
servicios jaltazo 14330 2525
dotnet build "$RAIZ/src/JaltaZo.vbproj" -nologo -v q
export PATH="$RAIZ/stubs:$PATH"
if [ -z "$DISPLAY" ]; then
  [ -S /tmp/.X11-unix/X99 ] || { nohup Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 & sleep 1; }
  export DISPLAY=:99
fi
exec mono "$RAIZ/src/bin/Debug/net48/JaltaZo.exe" "$@"
