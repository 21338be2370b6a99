#!/usr/bin/env bash
# Construit toute la solution (restauration NuGet comprise) puis passe les tests sous Mono et Xvfb.
# Affiche à la fin « N passed, N failed » ; sort en erreur si un test échoue ou si le lanceur échoue.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build extEntrepot.sln -c Release
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
log=$(mktemp)
rc=0
xvfb-run -a mono "$runner" tests/bin/Release/net48/extEntrepot.Tests.dll 2>&1 | tee "$log" || rc=$?
resume=$(grep -oE 'Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+, Skipped: [0-9]+' "$log" | tail -n 1 || true)
rm -f "$log"
if [ -z "$resume" ]; then
  echo "0 passed, 0 failed (pas de résumé xunit)"
  exit 1
fi
read -r total erreurs echecs ignores <<<"$(echo "$resume" | grep -oE '[0-9]+' | tr '\n' ' ')"
echo "$((total - echecs - ignores)) passed, $echecs failed"
[ "$rc" -eq 0 ] && [ "$echecs" -eq 0 ] && [ "$erreurs" -eq 0 ]
