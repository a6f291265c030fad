# Builds the program and the stand-in camera libraries, runs the tests, starts the program.
STUBS := stubs/libDCamLIBM2.so stubs/libDCamImg.so
export LD_LIBRARY_PATH := $(CURDIR)/stubs:$(LD_LIBRARY_PATH)

.PHONY: all test run clean

all: $(STUBS)
	dotnet build src/Sample.vbproj

stubs/libDCamLIBM2.so: stubs/DCamLIBM2.c
	gcc -Wall -shared -fPIC -o $@ $<

stubs/libDCamImg.so: stubs/DCamImg.c
	gcc -Wall -shared -fPIC -o $@ $< -ltiff

test: $(STUBS)
	xvfb-run -a dotnet test tests/Sample.Tests.vbproj

run: all
	mono src/bin/Debug/net48/Sample.exe

clean:
	rm -rf $(STUBS) src/bin src/obj tests/bin tests/obj
