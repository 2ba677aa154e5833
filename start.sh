#!/usr/bin/env bash
# Arranca CalvaRio en esta maquina: MariaDB (si no esta en marcha), la compilacion y el
# programa bajo Mono, con la cultura es-ES y la carpeta del ejecutable como carpeta de trabajo.
set -euo pipefail
cd "$(dirname "$0")"
bash .ci/mariadb
bash .ci/impresora
dotnet build src/CalvaRio.vbproj -v:q -nologo >/dev/null
cd src/bin/Debug
export LANG=es_ES.UTF-8
export MONO_HELP_VIEWER=${MONO_HELP_VIEWER:-xchm}
exec mono CalvaRio.exe "$@"
