-- iAssure Single Premium (class iAssure): the illustration rows EBI_Generate writes (positional
-- insert, one row per policy year) and the iAssure report reads.
CREATE TABLE IF NOT EXISTS iAssure (
    PolicyYear INT, DateOfBirth TEXT, Name TEXT, EntryAge INT, AttainedAge INT, Term INT, Gender TEXT,
    ServiceTax DOUBLE, SinglePremium DOUBLE, SumAssured DOUBLE, SalesChannel TEXT, DeathBenefit DOUBLE,
    SurrenderValue DOUBLE, SurrenderValue4 DOUBLE, SurrenderValue8 DOUBLE, LoanAvailable DOUBLE,
    LoanAvailable6 DOUBLE, LoanAvailable10 DOUBLE, ReferenceRate TEXT, GMBPercent TEXT, GMBAmount TEXT,
    GuaranteedFundValue DOUBLE);
