#!/bin/bash
# 全テスト：環境準備（setup.sh）、ビルド、テスト実行。最後の行は「N passed, N failed」
set -e
source "$(dirname "${BASH_SOURCE[0]}")/setup.sh"
dotnet build examples/LbcntPick/LbcntPick.vbproj -nologo -v q
dotnet build tests/frmLBCNT_Out.Tests.vbproj -nologo -v q
set +e
OUT=tests/bin/Debug/net48
mono $OUT/xunit.console.exe $OUT/frmLBCNT_Out.Tests.dll -noappdomain -parallel none | tee $OUT/result.txt
rc=${PIPESTATUS[0]}
sed -nE 's/.*Total: ([0-9]+), Errors: ([0-9]+), Failed: ([0-9]+), Skipped: ([0-9]+).*/\1 \2 \3 \4/p' $OUT/result.txt |
    awk '{print $1-$2-$3-$4 " passed, " $2+$3 " failed"}'
exit $rc
