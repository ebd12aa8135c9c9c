#!/bin/bash
# Stand-in for the simulator block_simulator_racer.exe, which the program starts with the path of
# the .blo file it saved (a Windows path: backslashes are taken as "/"). It reads the file in the
# format block_save writes (a "major,minor" version line, then one "x,y,type,yes,no,data1,data2"
# line per grid cell) and reports the program it got: how many blocks of which kinds (type
# numbers), and where the start block (type 1) is. Nothing is simulated.
# Its report goes to standard output and to <its name>.log beside it; a missing file or one not
# in that format is its error (exit status 1).
log="$0.log"
file="${1//\\//}"
report=$(awk -F, '
    { sub(/\r$/, "") }
    NR == 1 { if ($0 !~ /^[0-9]+,[0-9]+$/) exit 1; next }
    NF != 7 || $0 !~ /^[-0-9,]+$/ { exit 1 }
    $3 != 0 { blocks++; kind[$3]++ }
    $3 == 1 { start = start " X=" $1 " Y=" $2 }
    END {
        if (NR != 401) exit 1
        for (k = 1; k <= 99; k++) if (k in kind) kinds = kinds (kinds == "" ? "" : ", ") "kind " k ": " kind[k]
        printf "%d blocks (%s); start block at%s", blocks, kinds, (start == "" ? " none" : start)
    }' "$file" 2>/dev/null)
if [ $? -ne 0 ]; then
    echo "$(basename "$0"): error: $file is not a block program" | tee "$log"
    exit 1
fi
echo "$(basename "$0"): $file: $report" | tee "$log"
