#!/bin/bash
# Puts the Windows file types that the program reads from HKEY_CLASSES_ROOT (the "Content Type"
# of each extension it opens) into Mono's registry, which keeps that hive under
# /etc/mono/registry/ClassesRoot.
set -e
here="$(cd "$(dirname "$0")" && pwd)"
target=/etc/mono/registry/ClassesRoot
if [ -w /etc/mono ] || [ "$(id -u)" = 0 ]; then
  mkdir -p "$target" && cp -r "$here/registry/ClassesRoot/." "$target/"
else
  sudo mkdir -p "$target" && sudo cp -r "$here/registry/ClassesRoot/." "$target/"
fi
