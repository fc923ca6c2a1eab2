# Sourced by test.sh and start.sh: installs what the build, the tests and the example need,
# the Latin-1 locale among them, and starts Xvfb when no display is named.
pkgs="mono-devel libmono-system-windows-forms4.0-cil libmono-i18n4.0-all xvfb locales gcc"
missing=$(for p in $pkgs; do dpkg -s "$p" >/dev/null 2>&1 || echo "$p"; done)
if [ -n "$missing" ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $missing >/dev/null
fi
locale -a | grep -qx en_US.iso88591 || localedef -i en_US -f ISO-8859-1 en_US.ISO-8859-1
export LANG=en_US.ISO-8859-1 LC_ALL=en_US.ISO-8859-1
if [ -z "$DISPLAY" ]; then
    n=99
    while [ -e /tmp/.X$n-lock ]; do n=$((n + 1)); done
    Xvfb :$n -screen 0 1280x1024x24 >/dev/null 2>&1 &
    export DISPLAY=:$n
    for i in $(seq 50); do [ -e /tmp/.X11-unix/X$n ] && break; sleep 0.1; done
fi

# A CUPS-PDF queue as the default printer when there is no printer, for the print jobs.
setup_printer() {
    if ! dpkg -s cups printer-driver-cups-pdf >/dev/null 2>&1; then
        apt-get update -qq
        DEBIAN_FRONTEND=noninteractive apt-get install -y -qq cups printer-driver-cups-pdf >/dev/null
    fi
    pgrep -x cupsd >/dev/null || cupsd
    if ! lpstat -d 2>/dev/null | grep -q '^system default destination'; then
        lpadmin -p PDF -v cups-pdf:/ -E -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
        lpadmin -d PDF
    fi
}
