#!/bin/bash
# Builds the program and runs its tests under Xvfb against the local Dovecot (started here, stopped at
# the end). Run as root from anywhere.
set -euo pipefail
cd "$(dirname "$0")/.."
bash tests/mailserver/start.sh
trap 'bash tests/mailserver/stop.sh' EXIT
run() { xvfb-run -a -s "-screen 0 1280x800x24" dotnet test tests/AppDesignerForms.Tests 2>&1 | tee /tmp/AppDesignerForms.Tests.log; }
# Mono's Windows Forms now and then crashes the test host itself; only then is the run repeated once.
run || { grep -q "Test host process crashed" /tmp/AppDesignerForms.Tests.log && bash tests/mailserver/start.sh && run; }
