#!/bin/bash
# Starts the configuration tool (007_LanvoNix) under Mono. It shows <folder>web.config and on Finish writes
# <folder>web.config from <folder>install-web.config. Usage: scripts/start-config.sh [site folder] [1]
# (default folder: the site, 003_JalveZo/src; a second argument "1" runs Finish at once). Under xvfb-run when no DISPLAY is set.
set -e
cd "$(dirname "$0")/.."
FOLDER=$(cd "${1:-003_JalveZo/src}" && pwd)/
export DEBIAN_FRONTEND=noninteractive MONO_IOMAP=all
need="mono-runtime libmono-system-windows-forms4.0-cil libmono-system-data4.0-cil libmono-system-xml4.0-cil xvfb xauth fonts-liberation"
missing=$(for p in $need; do dpkg -s $p >/dev/null 2>&1 || echo $p; done)
[ -z "$missing" ] || { apt-get update -qq && apt-get install -y -qq $missing >/dev/null; }
EXE=007_LanvoNix/src/bin/Debug/LanvoNix.exe
[ -e "$EXE" ] || dotnet build 007_LanvoNix/src/LanvoNix.vbproj -nodeReuse:false -clp:ErrorsOnly -v:quiet
# The form's fonts are "Microsoft Sans Serif": map them to the metric-compatible Liberation Sans so the labels fit.
export FONTCONFIG_FILE=$(mktemp /tmp/lanvonix-fonts.XXXXXX.conf)
trap 'rm -f "$FONTCONFIG_FILE"' EXIT
cat >"$FONTCONFIG_FILE" <<XML
<?xml version="1.0"?><!DOCTYPE fontconfig SYSTEM "fonts.dtd">
<fontconfig><include ignore_missing="yes">/etc/fonts/fonts.conf</include>
<alias binding="same"><family>Microsoft Sans Serif</family><prefer><family>Liberation Sans</family></prefer></alias></fontconfig>
XML
if [ -n "${DISPLAY:-}" ]; then
  mono "$EXE" "$FOLDER" ${2:+"$2"}
else
  xvfb-run -a -s "-screen 0 1024x768x24" mono "$EXE" "$FOLDER" ${2:+"$2"}
fi
