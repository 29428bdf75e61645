NUGET_PACKAGES := $(shell dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
RUNNER := $(NUGET_PACKAGES)xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
# The driver stand-in, reached through the dllmap in src/App.config.
export LD_LIBRARY_PATH := $(CURDIR)/stubs:$(LD_LIBRARY_PATH)

stubs/libftd2xx.so: stubs/ftd2xx.c
	gcc -shared -fPIC -Wall -o $@ $<

build: stubs/libftd2xx.so
	dotnet build tests -nologo

test: build
	xvfb-run -a mono $(RUNNER) tests/bin/Debug/net48/WindowsApplication1.Tests.dll -noshadow

run: build
	mono src/bin/Debug/net48/WindowsApplication1.exe

.PHONY: build test run
