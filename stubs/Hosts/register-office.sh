#!/bin/sh
# Registers Word, PowerPoint and Excel under HKEY_CLASSES_ROOT in Mono's registry, so the program's
# Office checks (Registry.ClassesRoot.OpenSubKey("PowerPoint.Application") etc.) find them.
# Mono keeps ClassesRoot as folders, one per key in lower case. Needs write access to /etc/mono.
set -e
for key in word.application powerpoint.application excel.application; do
  mkdir -p "/etc/mono/registry/ClassesRoot/$key"
done
