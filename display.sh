# Sourced by test.sh, run.sh and .ci/run: where there is no display, starts Xvfb on a free display
# number and exports DISPLAY.
if [ -z "${DISPLAY:-}" ]; then
    displayfile=$(mktemp)
    Xvfb -displayfd 5 -screen 0 1024x768x24 5>"$displayfile" >/dev/null 2>&1 &
    for try in $(seq 100); do
        [ -s "$displayfile" ] && break
        sleep 0.1
    done
    export DISPLAY=":$(cat "$displayfile")"
    rm -f "$displayfile"
fi
