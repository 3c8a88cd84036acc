#!/bin/sh
# A stand-in for the offline rules engine (Blaze Advisor, C:\Blaze\OfflineDeployment\Run.bat), not
# the real product: it applies no rules. frmProduct.ADBBRECall and Product.GenerateQPE write
# C:\Blaze\Advisor61\Sample.xml, start "Run.bat PQS" (or QPE) with the working folder
# C:\Blaze\OfflineDeployment, wait for it, then read C:\Blaze\Advisor61\STATUS.xml (first table,
# first row, column 0 PASS or FAIL, column 1 the reason); the products' InsertApplicantData then read
# C:\Blaze\Advisor61\SampleGenerateQPEResponse.xml.
# Under Mono with MONO_IOMAP=all those paths are <current folder>/C:/Blaze/..., and Mono finds
# Run.bat in the current folder (the program's folder), then runs it in C:/Blaze/OfflineDeployment.
# RulesEngine.exe there (stubs/RulesEngine/RulesEngine.vb) writes both files from the request.
exec mono RulesEngine.exe "$1"
