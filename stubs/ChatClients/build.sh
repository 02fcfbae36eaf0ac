#!/bin/sh
# Builds the stand-ins for YahooMessage.jar and FacebookMessage.jar with the JDK (javac, jar) into the
# folders where the program looks for them: <out>/yahoojarfile/YahooMessage.jar and
# <out>/facebook/FacebookMessage.jar. <out> is the first argument, else Recharge's output folder.
set -e
here=$(cd "$(dirname "$0")" && pwd)
out=${1:-$here/../../002_Recharge/src/bin/Debug}
classes=$(mktemp -d)
javac -encoding UTF-8 -d "$classes" "$here"/*.java
mkdir -p "$out/yahoojarfile" "$out/facebook"
jar cfe "$out/yahoojarfile/YahooMessage.jar" YahooMessage -C "$classes" .
jar cfe "$out/facebook/FacebookMessage.jar" FacebookMessage -C "$classes" .
rm -rf "$classes"
