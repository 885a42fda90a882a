# Sourced by tests/run and 轻轻松松学词句/start: the run environment of the program (shared/DESIGN.md).
# Builds the server stand-in and starts it, starts Xvfb when no display is set, and exports the
# culture, the path mapping, the browser and sound-card stand-ins and the proxy that points the
# program at the server stand-in.
export LANG=zh_CN.UTF-8 MONO_IOMAP=all DOTNET_CLI_UI_LANGUAGE=en DOTNET_CLI_TELEMETRY_OPTOUT=1
export PATH="$PWD/stubs/browser:$PATH" ALSA_CONFIG_PATH="$PWD/stubs/asound.conf"
# The designer's layout: the default font with the designer's metrics (stubs/fonts.conf), and no
# rescaling of ForQcmd's AutoScaleBaseSize (6, 14), which that font gives as (6, 12).
export FONTCONFIG_FILE="$PWD/stubs/fonts.conf" MONO_MWF_SCALING=disable
PART_PORT=${PART_PORT:-8123}
PART_TMP=${PART_TMP:-/tmp/part-run}
mkdir -p "$PART_TMP"
dotnet build -v q -nologo stubs/server/server.vbproj -o "$PART_TMP/server" > "$PART_TMP/server-build.log" || { cat "$PART_TMP/server-build.log"; exit 1; }
# NuGet's restore runs before the proxy is set: the proxy is the program's, not the build's.
dotnet restore -v q tests/ProgramTests > "$PART_TMP/restore.log" && dotnet restore -v q tests/LibraryTests >> "$PART_TMP/restore.log" || { cat "$PART_TMP/restore.log"; exit 1; }
mono "$PART_TMP/server/server.exe" "$PART_PORT" stubs/server/content > "$PART_TMP/server.log" 2>&1 &
PART_PIDS="$!"
if [ -z "${DISPLAY:-}" ]; then
    # -noreset: Xvfb otherwise resets when the last program leaves and refuses the next one meanwhile.
    Xvfb :${PART_DISPLAY:-99} -screen 0 1280x1024x24 -noreset > /dev/null 2>&1 &
    PART_PIDS="$PART_PIDS $!"
    export DISPLAY=:${PART_DISPLAY:-99}
fi
trap 'kill $PART_PIDS 2> /dev/null || true' EXIT
export http_proxy=http://127.0.0.1:$PART_PORT
