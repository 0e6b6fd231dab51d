#!/usr/bin/env bash
# Builds, tests and starts Estadísticas SEP 911 under Mono, against the SQL Server stand-in of
# stubs/SqlServerStandIn, which it starts when nothing answers on the port of src/App.config and
# stops by its process id on the way out.
#   bash run.sh test      installs what is missing, builds and runs the tests (under Xvfb)
#   bash run.sh start     starts the program (on $DISPLAY, else on a new Xvfb display :99)
#   bash run.sh ejemplo   runs the FSeleccionaCiclo example of the README
set -euo pipefail
cd "$(dirname "$0")"
PUERTO=$(grep -o '127\.0\.0\.1,[0-9]*' src/App.config | cut -d, -f2)

instalar() {
    local faltan=()
    [ -f /usr/lib/mono/4.5/System.Windows.Forms.dll ] || faltan+=(mono-complete)
    command -v xvfb-run >/dev/null || faltan+=(xvfb xauth)
    # The forms are laid out in Arial; without a font of its metrics Mono draws no text in the
    # combo box's list.
    fc-match Arial 2>/dev/null | grep -q Liberation || faltan+=(fonts-liberation)
    if [ ${#faltan[@]} -gt 0 ]; then
        local sudo=""; [ "$(id -u)" = 0 ] || sudo=sudo
        $sudo apt-get update -qq
        $sudo env DEBIAN_FRONTEND=noninteractive apt-get install -y -qq --no-install-recommends "${faltan[@]}"
    fi
}

construir() {
    for proyecto in stubs/SqlServerStandIn tests examples/ElegirCiclo; do
        dotnet build "$proyecto" -nologo -v q
    done
}

responde() { (exec 3<>"/dev/tcp/127.0.0.1/$PUERTO") 2>/dev/null; }

servidor() {
    if ! responde; then
        mono stubs/SqlServerStandIn/bin/Debug/net48/SqlServerStandIn.exe "$PUERTO" &
        local pid=$!
        trap "kill $pid" EXIT
        for _ in $(seq 50); do
            responde && return
            sleep 0.2
        done
        echo "The SQL Server stand-in did not start on port $PUERTO" >&2
        exit 1
    fi
}

pantalla() {
    mkdir -p "$HOME/Desktop"
    if [ -z "${DISPLAY:-}" ]; then
        export DISPLAY=:99
        if [ ! -e /tmp/.X11-unix/X99 ]; then
            Xvfb :99 -screen 0 1024x768x24 >/dev/null 2>&1 &
            sleep 1
        fi
        echo "Display :99 (Xvfb); see it with: import -display :99 -window root shot.png"
    fi
}

instalar
construir
servidor
case "${1:-}" in
    test)
        runner=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
        xvfb-run -a mono "$runner" tests/bin/Debug/net48/EstadisticasSEP911.Tests.dll -parallel none -noshadow ;;
    start)
        pantalla
        mono src/bin/Debug/net48/EstadisticasSEP911.exe ;;
    ejemplo)
        pantalla
        mono examples/ElegirCiclo/bin/Debug/net48/ElegirCiclo.exe ;;
    *)
        echo "usage: bash run.sh test|start|ejemplo" >&2
        exit 2 ;;
esac
