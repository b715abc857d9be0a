#!/usr/bin/env bash
# Stand-in help for the serial device this machine lacks: writes a Mono config (a copy of
# /etc/mono/config) that lets Mono's SerialPort open a socat pty, and prints its path for MONO_CONFIG.
# It maps MonoPosixHelper's serial calls one by one, and maps away the two a pty refuses: set_signal
# (modem lines) and set_attributes (line settings; a pty drops parity and 7 bits, so reopening at 7E1
# fails), which socat's raw,echo=0 already covers. Usage: MONO_CONFIG=$(bash stubs/mono-serial.sh) mono …
cfg=${TMPDIR:-/tmp}/mono-serial.config
e='<dllentry dll="libc.so.6" name="set_signal" target="sched_yield"/><dllentry dll="libc.so.6" name="set_attributes" target="getpid"/>'
for f in open_serial close_serial read_serial write_serial poll_serial discard_buffer get_bytes_in_buffer \
         is_baud_rate_legal get_signals breakprop; do
  e+="<dllentry dll=\"libMonoPosixHelper.so\" name=\"$f\" target=\"$f\"/>"
done
sed "s|\(<dllmap dll=\"MonoPosixHelper\"[^>]*[^/]\)/>|\1>$e</dllmap>|" /etc/mono/config > "$cfg"
echo "$cfg"
