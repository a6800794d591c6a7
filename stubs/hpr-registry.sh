#!/bin/sh
# Stand-in for the HPR main program, which writes its installation path into the registry:
# HKCU\Software\Qualelio Information GmbH\Pensionsrückstellung V.5\Application, value
# hpr6ApplicPath, here the folder given (default: the current one). Mono keeps HKCU as files
# below ~/.mono/registry.
key="$HOME/.mono/registry/CurrentUser/software/qualelio information gmbh/pensionsrückstellung v.5/application"
mkdir -p "$key"
printf '<values>\n<value name="hpr6ApplicPath"\ntype="string">%s</value>\n</values>\n' "${1:-$PWD}" > "$key/values.xml"
