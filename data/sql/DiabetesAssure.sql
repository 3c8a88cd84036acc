-- DCAssure: the Diabetes Assure illustration row written by DiabetesAssure (EBI) by position.
CREATE TABLE IF NOT EXISTS DCAssure (Name TEXT, DateOfBirth TEXT, Age TEXT, Gender TEXT, cmbPODPaymentMode TEXT, cmbPODTermofIllustration TEXT, cmbPODSumAssured TEXT, dBase_PremAmt TEXT, dServiceTax TEXT, dEBINSAPCharges TEXT, dEBITotalFirstPrem TEXT, strProductCode TEXT, strProductName TEXT);
