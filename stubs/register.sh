#!/usr/bin/env bash
# Registers the stand-in PCB editor in Mono's own registry, as the editor's install does on
# Windows: HKEY_LOCAL_MACHINE\SOFTWARE\Classes\MGCPCB.ExpeditionPCBApplication\CurVer names the
# ProgId of stubs/MGCPCB.vb's Application. Run as root.
set -e
key=/etc/mono/registry/LocalMachine/software/classes/mgcpcb.expeditionpcbapplication/curver
mkdir -p "$key"
printf '<values>\n<value name=""\ntype="string">MGCPCB.ExpeditionPCBApplication.1</value>\n</values>\n' > "$key/values.xml"
