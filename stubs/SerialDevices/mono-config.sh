#!/bin/sh
# Stand-in support for the serial devices under Mono: SerialPort.Open sets DTR and RTS (ioctl TIOCMGET/
# TIOCMSET), which a pseudo-terminal refuses. This writes a copy of Mono's config to $1 in which
# MonoPosixHelper's set_signal resolves to libc's abs (always succeeds); run the program with
# MONO_CONFIG=$1. Nothing else changes.
sed 's#^\(\s*\)\(<dllmap dll="MonoPosixHelper" .*/>\)#\1<dllmap dll="MonoPosixHelper"><dllentry dll="libc.so.6" name="set_signal" target="abs"/></dllmap>\2#' \
  "${MONO_SYSCONFIG:-/etc/mono/config}" > "$1"
