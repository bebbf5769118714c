#!/usr/bin/env bash
# STAND-IN for Windows path semantics under Mono, run in the program's working folder.
# MONO_IOMAP=all maps C:\ProgramData\WinTagEnter\x to ./C:/ProgramData/WinTagEnter/x when a file is
# read or written, but Mono's File.Exists and File.Delete take the path as it is: one file name
# with backslashes. Each file the program keeps there lives under that literal name, and the
# mapped path links to it, so writing, reading, File.Exists and File.Delete see the same file.
d="C:/ProgramData/WinTagEnter"
mkdir -p "$d"
for f in usk.key data.dat id.lic domain.lic test-domain.txt; do
  ln -sfn "../../../C:\\ProgramData\\WinTagEnter\\$f" "$d/$f"
done
