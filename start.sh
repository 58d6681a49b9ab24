#!/usr/bin/env bash
# Starts one program of the suite from bin/: ./start.sh Suite_Configurazione_BY11250 /lang=en
set -eu
cd "$(dirname "$0")/bin"
name=$1; shift
export MONO_IOMAP=all
if [ -z "${DISPLAY:-}" ]; then exec xvfb-run -a mono "$name.exe" "$@"; fi
exec mono "$name.exe" "$@"
