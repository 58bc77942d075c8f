#!/bin/sh
# Builds a Win32 .res file holding one resource, type RCDATA (10) and name 101, with the bytes of
# the file given: the page class reads its static markup from that resource (ReadStringResource).
# Usage: MakeStringResource.sh markup-file res-file
set -e
n=$(wc -c < "$1")
dword() { printf "\\$(printf %03o $(($1 & 255)))\\$(printf %03o $(($1 >> 8 & 255)))\\$(printf %03o $(($1 >> 16 & 255)))\\$(printf %03o $(($1 >> 24 & 255)))"; }
{
    # The empty entry that starts every .res file: DataSize 0, HeaderSize 32, type 0, name 0.
    dword 0; dword 32; dword 65535; dword 65535; dword 0; dword 0; dword 0; dword 0
    # DataSize, HeaderSize, type 0xFFFF 10, name 0xFFFF 101, DataVersion, MemoryFlags 0x30 and
    # LanguageId 0, Version, Characteristics; then the data, padded to 4 bytes.
    dword "$n"; dword 32; dword $((10 << 16 | 65535)); dword $((101 << 16 | 65535)); dword 0; dword 48; dword 0; dword 0
    cat "$1"
    head -c $(((4 - n % 4) % 4)) /dev/zero
} > "$2"
