#!/usr/bin/env bash
# The add-in installer's part, no more: puts the lessons learned dashboard and the waiting tasks map
# part under the user's application data, and makes the user's dashboards folder.
# Usage: bash install.sh <folder of the built add-in>
set -e
dest="${XDG_CONFIG_HOME:-$HOME/.config}/BrimeVia/Task4Maps"
mkdir -p "$dest" "$HOME/My Task4Maps"
cp -rn "$1/AppData/." "$dest/"
