#!/usr/bin/env bash
# Stand-in for the flight simulator's own setup: writes the registry key through which the
# program finds the simulator's folder (HKLM SOFTWARE\Microsoft\Microsoft Games\Flight Simulator\9.0,
# string value "EXE Path") into Mono's registry, pointing at the folder given.
# Mono keeps LocalMachine under /etc/mono/registry, or under $MONO_REGISTRY_PATH when that is set.
# Usage: stubs/register-simulator.sh <simulator folder>
set -eu
folder=$(cd "$1" && pwd)
key="${MONO_REGISTRY_PATH:-/etc/mono/registry}/LocalMachine/software/microsoft/microsoft games/flight simulator/9.0"
mkdir -p "$key"
printf '<values>\n<value name="EXE Path" type="string">%s</value>\n</values>\n' "$folder" > "$key/values.xml"
