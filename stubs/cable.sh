#!/bin/sh
# Stand-in for the scanner's USB cable: a virtual cable, a pty pair made with socat. One end is
# linked as COM<n> in the program's folder, where ec opens it; the scanner stand-in writes to the
# other. Usage: stubs/cable.sh [program folder] [port number] [scanner end]
dir=${1:-src/bin/Debug/net48}
port=${2:-20}
end=${3:-/tmp/scanner-end}
exec socat pty,raw,echo=0,link="$dir/COM$port" pty,raw,echo=0,link="$end"
