# make test: builds the library, its tests and the Gdi32 stand-in, then runs the tests under Mono
# inside Xvfb.
NUGET_PACKAGES ?= $(HOME)/.nuget/packages
XUNIT = $(NUGET_PACKAGES)/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
TESTS = tests/bin/Debug/net48

.PHONY: build test

build:
	dotnet build tests/MisControles.Tests.vbproj
	gcc -shared -fPIC -o $(TESTS)/libGdi32.so stubs/gdi32/gdi32.c -lgdiplus

test: build
	xvfb-run -a mono $(XUNIT) $(TESTS)/MisControles.Tests.dll -parallel none -noshadow
