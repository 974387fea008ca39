# make test: builds the library, its tests, the example and the Gdi32 stand-in, then runs the tests
# under Mono inside Xvfb. make example: builds the same and starts the example on the display.
NUGET_PACKAGES ?= $(HOME)/.nuget/packages
XUNIT = $(NUGET_PACKAGES)/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
TESTS = tests/bin/Debug/net48
EXAMPLE = example/bin/Debug/net48

.PHONY: build test example

build:
	dotnet build tests/MisControles.Tests.vbproj
	dotnet build example/Ejemplo.vbproj
	gcc -shared -fPIC -o $(TESTS)/libGdi32.so stubs/gdi32/gdi32.c -lgdiplus
	cp $(TESTS)/libGdi32.so $(EXAMPLE)/

test: build
	xvfb-run -a mono $(XUNIT) $(TESTS)/MisControles.Tests.dll -parallel none -noshadow

example: build
	mono $(EXAMPLE)/Ejemplo.exe
