#!/bin/bash
# Stand-in for the firmware writer r8c_writer.exe (r8c_writer_eng.exe outside a Japanese culture),
# which the program starts as: <name> /f="<file>.mot" /c=<port number> /v=1 /s /e=1
# It reads the S-record file (a Windows path: backslashes are taken as "/"), checks every record's
# length and checksum, and says what it would write to which port. Nothing is written to a device.
# Its report goes to standard output and to <its name>.log beside it; a missing or malformed
# file is its error (exit status 1).
log="$0.log"
: > "$log"
say() { echo "$(basename "$0"): $*" | tee -a "$log"; }
fail() { say "error: $*"; exit 1; }
for a in "$@"; do
    case "$a" in
        /f=*) file="${a#/f=}" ;;
        /c=*) port="${a#/c=}" ;;
    esac
done
file="${file//\\//}"
[ -r "$file" ] || fail "cannot read $file"
bytes=0
records=0
while IFS= read -r line || [ -n "$line" ]; do
    line="${line%$'\r'}"
    [ -z "$line" ] && continue
    records=$((records + 1))
    [[ "$line" =~ ^S[0-9](([0-9A-Fa-f]{2})+)$ ]] || fail "$file: record $records is not an S-record"
    hex="${BASH_REMATCH[1]}"
    count=$((16#${hex:0:2}))
    [ $(( ${#hex} / 2 - 1 )) -eq "$count" ] || fail "$file: record $records has a wrong length"
    sum=0
    for ((i = 0; i < ${#hex}; i += 2)); do sum=$((sum + 16#${hex:i:2})); done
    [ $((sum & 255)) -eq 255 ] || fail "$file: record $records has a wrong checksum"
    case "${line:1:1}" in
        1) bytes=$((bytes + count - 3)) ;;
        2) bytes=$((bytes + count - 4)) ;;
        3) bytes=$((bytes + count - 5)) ;;
    esac
done < "$file"
[ "$records" -gt 0 ] || fail "$file: no records"
say "would write $bytes bytes in $records records from $file to COM$port"
