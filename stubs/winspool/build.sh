#!/bin/sh
# Builds the spooler stand-in (needs gcc and libcups2-dev).
cd "$(dirname "$0")" && gcc -shared -fPIC -O2 -Wall -o libwinspool.so winspool.c -lcups
