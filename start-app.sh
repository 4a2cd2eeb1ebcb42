#!/usr/bin/env bash
# Starts the MAUI app on its phone-host stand-in, with the clinic-server stand-in on this machine (see README).
set -euo pipefail
cd "$(dirname "$0")"
port=${CLINIC_PORT:-5080}
dotnet build -nologo -v:q stubs/ClinicServer/ClinicServer.csproj
dotnet build -nologo -v:q stubs/PhoneHost/PhoneHost.csproj
dotnet stubs/ClinicServer/bin/Debug/net10.0/ClinicServer.dll --urls "http://127.0.0.1:$port" > clinic-server.log 2>&1 &
server=$!
trap 'kill $server' EXIT
echo "clinic server stand-in on port $port: its SMS (OTP) and push lines go to clinic-server.log"
# the app-store version lookups would leave this machine: a closed local port refuses them
HTTPS_PROXY=http://127.0.0.1:9 NO_PROXY=127.0.0.1,localhost \
HEALTHCARE_API="http://127.0.0.1:$port/internalMB/ExcutiveAPI" dotnet stubs/PhoneHost/bin/Debug/net10.0/PhoneHost.dll "$@"
