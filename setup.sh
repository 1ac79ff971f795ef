#!/bin/bash
# Prepares this Linux host (as root, idempotent) to build and run the programs: Debian packages,
# the ja_JP.UTF-8 locale, the MS font alias (fonts.conf), CUPS with the cups-pdf printer as
# default printer, the stand-in for libgdiplus' printed text (stubs/gdiplus-print) with the Mono
# config that maps to it, and Xvfb on :99 when DISPLAY is unset and no live Xvfb holds :99's lock
# (a stale lock and socket left by an ended session are removed first).
set -e
cd "$(dirname "$0")"
PKGS="gcc libc6-dev mono-complete xvfb xauth locales fonts-ipafont-gothic fonts-ipafont-mincho cups printer-driver-cups-pdf poppler-utils imagemagick"
if [ "$(dpkg -s $PKGS 2>/dev/null | grep -c '^Status: install ok installed')" != "$(echo $PKGS | wc -w)" ]; then
  apt-get update -qq
  # The packages' scripts run Mono's tools (gacutil), which fail without Mono's own config: MONO_CONFIG, as
  # start.sh and test.sh set it, names the file this script writes below, missing on a fresh machine.
  env -u MONO_CONFIG DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $PKGS >/dev/null
fi
if ! locale -a | grep -qi '^ja_JP.utf8$'; then
  sed -i 's/^# *ja_JP.UTF-8/ja_JP.UTF-8/' /etc/locale.gen
  locale-gen >/dev/null
fi
if ! cmp -s fonts.conf /etc/fonts/conf.d/00-ms-fonts.conf; then
  cp fonts.conf /etc/fonts/conf.d/00-ms-fonts.conf
  fc-cache -f >/dev/null
fi
if ! lpstat -r 2>/dev/null | grep -q 'is running'; then
  cupsd
  for i in $(seq 50); do lpstat -r 2>/dev/null | grep -q 'is running' && break; sleep 0.2; done
fi
if ! lpstat -p PDF >/dev/null 2>&1; then
  lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd -o media=A4 2>/dev/null
  lpadmin -d PDF
fi
print=stubs/gdiplus-print
if [ ! -e $print/bin/mono-config ] || [ $print/gdiplus-print.c -nt $print/bin/mono-config ]; then
  mkdir -p $print/bin
  gcc -shared -fPIC -O2 -o $print/bin/libgdiplus-print.so $print/gdiplus-print.c \
    -Wl,--no-as-needed -l:libgdiplus.so.0 -l:libcairo.so.2 -ldl
  sed "/dll=\"gdiplus\(.dll\)\?\"/s|target=\"[^\"]*\"|target=\"$PWD/$print/bin/libgdiplus-print.so\"|" /etc/mono/config > $print/bin/mono-config
fi
pid=$(tr -d ' ' < /tmp/.X99-lock 2>/dev/null || true)
if [ "${DISPLAY:-:99}" = ":99" ] && ! { [ -n "$pid" ] && kill -0 "$pid" 2>/dev/null; }; then
  rm -f /tmp/.X99-lock /tmp/.X11-unix/X99
  setsid Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 < /dev/null &
  for i in $(seq 50); do [ -e /tmp/.X11-unix/X99 ] && break; sleep 0.2; done
fi
