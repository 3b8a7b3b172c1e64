# make test: builds the program, the board's stand-in and the tests, and runs the tests.
# make run: builds the program and the stand-in and starts the program (needs a display).
NUGET_PACKAGES ?= $(HOME)/.nuget/packages
XUNIT = $(NUGET_PACKAGES)/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
export LD_LIBRARY_PATH := $(CURDIR)/stubs

stubs/libFcad416.so: stubs/fcad416.c
	gcc -shared -fPIC -o $@ $< -lm

run: stubs/libFcad416.so
	dotnet build src/VB2008Plus.vbproj
	mono src/bin/Debug/net48/VB2008Plus.exe

test: stubs/libFcad416.so
	dotnet build tests/VB2008Plus.Tests.vbproj
	xvfb-run -a mono $(XUNIT) tests/bin/Debug/net48/VB2008Plus.Tests.dll -parallel none

.PHONY: run test
