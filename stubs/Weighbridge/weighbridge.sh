# Sourced by tests/run.sh and start.sh with a folder for its files and the program's working folder: starts
# the weighbridge stand-in on the pseudo-terminal WEIGHBRIDGE in the working folder (ParamControl's
# WEIGHTTRANSFERPORT; the program upper-cases the port name) and exports WEIGHBRIDGE_LOAD, the file
# holding the load on its platform. Mono 6.8 cannot set DTR on a
# pseudo-terminal (Linux >= 5.13 answers ENOTTY), so MONO_CONFIG maps that call to a harmless one.
export WEIGHBRIDGE_LOAD=$1/weighbridge.load MONO_CONFIG=$1/mono.config
sed 's#<dllmap dll="MonoPosixHelper" target="\([^"]*\)" os="!windows" */>#<dllmap dll="MonoPosixHelper" target="\1" os="!windows"><dllentry dll="libMonoPosixHelper.so" name="set_signal" target="Mono_Posix_Syscall_WIFSIGNALED"/></dllmap>#' /etc/mono/config > "$MONO_CONFIG"
socat PTY,link=$2/WEIGHBRIDGE,raw,echo=0 EXEC:"dotnet stubs/Weighbridge/bin/Release/net10.0/Weighbridge.dll $WEIGHBRIDGE_LOAD" &
weighbridge=$!
