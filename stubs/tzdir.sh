# Stand-in for Windows' time-zone ids (e.g. "Venezuela Standard Time"), sourced by the start scripts and tests/run from
# the repo root: Mono reads zones from the folder TZDIR names; this one holds the system zones plus the ids the code names.
export TZDIR="$(mktemp -d)"
for z in /usr/share/zoneinfo/*; do ln -s "$z" "$TZDIR/"; done
ln -s /usr/share/zoneinfo/America/Caracas "$TZDIR/Venezuela Standard Time"
