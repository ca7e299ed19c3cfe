#!/bin/sh
# Install step of the simulation host's stand-in: records the host's build number in Mono's
# registry as the host's installer does: HKLM\SOFTWARE\CYDAFEN\TasManager, BuildNumber = "17044"
# (a string). Mono keeps the registry in files (as root LocalMachine is /etc/mono/registry).
# Needs mono-devel (mcs).
set -e
dir=$(mktemp -d)
trap 'rm -rf "$dir"' EXIT
cat > "$dir/install.cs" <<'CS'
using Microsoft.Win32;

static class Install
{
    static void Main()
    {
        using (var hklm = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64))
        using (var key = hklm.CreateSubKey(@"SOFTWARE\CYDAFEN\TasManager"))
            key.SetValue("BuildNumber", "17044", RegistryValueKind.String);
    }
}
CS
mcs -nologo -out:"$dir/install.exe" "$dir/install.cs"
mono "$dir/install.exe"
