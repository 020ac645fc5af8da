#!/usr/bin/env bash
# Encrypts the stand-in model script gng1.R into <folder>/gng1.ZZZ, in the stand-in .ZZZ format
# that stubs/CryptoRegLib/clsCrypto.vb decrypts, with the key string that MainForm.Run.vb holds.
set -e
here=$(cd "$(dirname "$0")" && pwd)
key=$(sed -n 's/.*Dim strKey As String = "\(.*\)".*/\1/p' "$here/../../GnG1/MainForm.Run.vb")
mkdir -p "$1"
openssl enc -aes-256-cbc -K "$(printf %s "$key" | sha256sum | cut -c1-64)" -iv "$(printf %s "$key" | md5sum | cut -c1-32)" \
    -in "$here/gng1.R" -out "$1/gng1.ZZZ"
