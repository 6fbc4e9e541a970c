#!/bin/sh
# The VB compiler for App.vbproj's inline task: the SDK's vbc, with the VB runtime embedded,
# because on Linux it finds no Microsoft.VisualBasic.dll of its own.
exec dotnet "$@" "/vbruntime*"
