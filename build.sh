#!/usr/bin/env bash
# Builds Part Preview, its stand-ins (stubs/) and the example archives into bin/, then runs the
# tests one at a time under Xvfb.
set -eu
cd "$(dirname "$0")"
for project in tests/PartPreview.Tests/PartPreview.Tests.vbproj stubs/CatalogReader/CatalogReader.vbproj stubs/PMSymReq/PMSymReq.vbproj; do
    dotnet build -nologo -v q "$project"
done
make -s -C stubs/native OUT="$PWD/bin"
bash stubs/example/make.sh "$PWD/bin/example"
xvfb-run -a -s "-screen 0 1280x1024x24" bash tests/run.sh
