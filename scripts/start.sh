#!/bin/bash
# 画面の起動（DISPLAY が無い時は Xvfb :99 に表示）
set -e
source "$(dirname "${BASH_SOURCE[0]}")/setup.sh"
dotnet build src/frmLBCNTOut.vbproj -nologo -v q
exec mono src/bin/Debug/net48/frmLBCNT_Out.exe
