#!/bin/bash
# Stand-in for WScript.exe running the USB driver's installer scripts (uac_run.vbs, then
# autoInputKey.vbs), which main_Load starts when the FTDI driver's registry key is missing.
# It performs the install as this machine knows it: it registers the driver's key
# HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Enum\FTDIBUS in Mono's registry (a folder under
# /etc/mono/registry, see README), so the next start finds the driver.
# Its report goes to standard output and to <its name>.log beside it.
key=/etc/mono/registry/LocalMachine/system/currentcontrolset/enum/ftdibus
if mkdir -p "$key"; then
    echo "$(basename "$0"): ran $*: registered HKEY_LOCAL_MACHINE\\SYSTEM\\CurrentControlSet\\Enum\\FTDIBUS" | tee "$0.log"
else
    echo "$(basename "$0"): error: could not register the USB driver's key" | tee "$0.log"
    exit 1
fi
