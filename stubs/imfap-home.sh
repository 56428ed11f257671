#!/usr/bin/env bash
# Stand-in for IMFAP, the archiving service that these tools serve; IMFAP itself is a host
# program and is not rebuilt here. Usage: stubs/imfap-home.sh FOLDER
# It lays out an IMFAP home in FOLDER as IMFAP's install would: IMF_Archive_Processor.ini naming
# the UceArchive folder, the four Archive- folders, a pickup folder, AddToFilteredList.bat, and
# the registry values InstallDir and PickupDir, written where Mono keeps HKEY_LOCAL_MACHINE.
set -e
home=$(mkdir -p "$1" && cd "$1" && pwd)
mkdir -p "$home"/{UceArchive,Archive-Limbo,Archive-Moved,Archive-ToAdd,Archive-Deleted,pickup}
printf "' IMF Archive Processor settings\nuceadir=%s/UceArchive\n" "$home" > "$home/IMF_Archive_Processor.ini"
install -m 755 "$(dirname "$0")/AddToFilteredList.bat" "$home/"
key="${MONO_REGISTRY_PATH:-/etc/mono/registry}/LocalMachine/software/pelvodor software/imf archive processor"
mkdir -p "$key"
cat > "$key/values.xml" <<EOT
<values>
<value name="InstallDir" type="string">$home</value>
<value name="PickupDir" type="string">$home/pickup</value>
</values>
EOT
echo "IMFAP home ready in $home"
