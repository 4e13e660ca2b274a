#!/bin/sh
# Stand-in for one of TeamViewer's processes, a host program that can't be had here: it runs a copy
# of sleep named after its argument (TeamViewer or TeamViewer_Service) until it is killed.
dir=$(mktemp -d)
cp /bin/sleep "$dir/$1"
"$dir/$1" infinity
