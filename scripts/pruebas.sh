#!/usr/bin/env bash
# Instala lo necesario, levanta una base de datos nueva de pruebas, compila y corre todas las pruebas.
source "$(dirname "$0")/servicios.sh"
servicios jaltazo_pruebas 14331 "" nueva
export PATH="$RAIZ/stubs:$PATH"
xvfb-run -a -s "-screen 0 1280x1024x24" dotnet test "$RAIZ/tests/JaltaZo.Tests/JaltaZo.Tests.vbproj" -nologo
