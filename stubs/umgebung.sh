# Environment for running the parts under Mono with the stand-ins (sourced by build.sh and start.sh):
# the System.Management stand-in before Mono's own, backslash paths, and IExplore.exe on PATH.
export MONO_PATH="$PWD/stubs/System.Management/bin/Debug/net48${MONO_PATH:+:$MONO_PATH}"
export MONO_IOMAP=all
export PATH="$PWD/stubs/pfad:$PATH"
