#!/usr/bin/env bash
# Builds the post-install custom action and runs it in Mono's installutil, as the setup does after
# its base install, on a Program Files folder that it lays in a temporary place.
set -e
here=$(cd "$(dirname "$0")" && pwd)
dotnet build "$here/src/GuidedTour2SetupPostInstall.csproj" -nologo -v q
pf=$(mktemp -d)
product="$pf/Visual Basic .NET Guided Tour"
mkdir -p "$pf/Internet Explorer" "$product/setup" "$product/projects/taskmanagement/database"
cp "$here/../stubs/iexplore.exe" "$pf/Internet Explorer/"
touch "$product/setup/read_me_get_started.htm" "$product/projects/taskmanagement/database/tasks.mdb"
# installutil takes a name that starts with / as an option, so it is given the dll from its folder.
cd "$here/src/bin/Debug/net48"
programfiles=$pf PATH="$here/../stubs:$PATH" MONO_EVENTLOG_TYPE="local:$pf/eventlog" \
  mono /usr/lib/mono/4.5/installutil.exe GuidedTour2SetupPostInstall.dll
echo "Program Files: $pf; event log: $pf/eventlog"
