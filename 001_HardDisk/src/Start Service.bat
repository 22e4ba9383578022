#!/bin/sh
# Starts the disk monitoring service from this folder under mono-service (Mono's service host),
# with the lock file that ServiceController reads for "PS-Disk Monitoring Utility".
cd "$(dirname "$0")" && MONO_IOMAP=all exec mono-service "-l:${TMPDIR:-/tmp}/PS-Disk_Monitoring_Utility.lock" HardDiskMonitoringService.exe
