# `make` builds every part and the USB4 stand-in; `make test` builds them and runs every test
# assembly under Mono (it needs a display: run it through `xvfb-run -a` where there is none).
export LD_LIBRARY_PATH := $(CURDIR)/stubs/USB4
export MONO_IOMAP := all
NUGET_PACKAGES ?= $(HOME)/.nuget/packages
RUNNER := $(NUGET_PACKAGES)/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe

all: stubs/USB4/libUSB4.so
	dotnet build USB4.slnx

stubs/USB4/libUSB4.so: stubs/USB4/usb4.c
	gcc -shared -fPIC -O2 -Wall -o $@ $<

test: all
	XDG_CONFIG_HOME=$$(mktemp -d) mono $(RUNNER) Tests/CSharp/bin/Debug/USB4.Tests.dll Tests/VisualBasic/bin/Debug/USB4.VBTests.dll -parallel none -noappdomain

.PHONY: all test
