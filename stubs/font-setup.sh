#!/bin/bash
# MT0908 font stand-in: the screens ask for Windows' "MS UI Gothic" / "ＭＳ ゴシック", which Linux
# lacks. Debian's IPAGothic has the same metrics; without it Mono falls back to fonts whose taller
# lines do not fit the screens' rows and labels, and their text is not drawn. Installs it and
# names it for those families in fontconfig. Run as root; a second run is harmless.
set -euo pipefail

if [ ! -e /usr/share/fonts/opentype/ipafont-gothic/ipag.ttf ]; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y fonts-ipafont-gothic
fi

cat > /etc/fonts/conf.d/99-mt0908-fonts.conf <<'CONF'
<?xml version="1.0"?>
<!DOCTYPE fontconfig SYSTEM "fonts.dtd">
<fontconfig>
  <alias binding="same"><family>MS UI Gothic</family><prefer><family>IPAGothic</family></prefer></alias>
  <alias binding="same"><family>ＭＳ ゴシック</family><prefer><family>IPAGothic</family></prefer></alias>
</fontconfig>
CONF
fc-cache -f >/dev/null
echo "font-setup: $(fc-match 'MS UI Gothic')"
