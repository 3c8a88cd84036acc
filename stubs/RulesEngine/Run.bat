#!/bin/sh
# A stand-in for the offline rules engine (Blaze Advisor, C:\Blaze\OfflineDeployment\Run.bat), not
# the real product: it applies no rules. frmProduct.ADBBRECall and Product.GenerateQPE write
# C:\Blaze\Advisor61\Sample.xml, start "Run.bat PQS" (or QPE) with the working folder
# C:\Blaze\OfflineDeployment, wait for it, then read C:\Blaze\Advisor61\STATUS.xml: first table,
# first row, column 0 PASS or FAIL, column 1 the reason.
# Under Mono with MONO_IOMAP=all those paths are <current folder>/C:/Blaze/..., and Mono finds
# Run.bat in the current folder (the program's folder), then runs it in C:/Blaze/OfflineDeployment.
# This stand-in passes a quote whose Sample.xml is there and holds XML, and fails it otherwise.
IN=../Advisor61/Sample.xml
OUT=../Advisor61/STATUS.xml
if [ -s "$IN" ] && grep -q "<" "$IN"; then
    STATUS=PASS
    REASON="$1: Sample.xml read"
else
    STATUS=FAIL
    REASON="$1: Sample.xml missing or empty"
fi
printf '<?xml version="1.0" standalone="yes"?>\n<STATUS>\n  <Result>\n    <Status>%s</Status>\n    <Reason>%s</Reason>\n  </Result>\n</STATUS>\n' "$STATUS" "$REASON" > "$OUT"
