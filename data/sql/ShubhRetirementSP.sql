-- Shubh Retirement SP / SP1: illustration rows, two per policy year (scenario 8% then 4%),
-- written by EBI_Generate with "Insert into SRSP values(...)" in this column order.
CREATE TABLE IF NOT EXISTS SRSP (
    PolicyYear DOUBLE, Age DOUBLE, AnnualPremium DOUBLE, CumulativeAnnualPremium DOUBLE,
    PremiumAllocationCharge DOUBLE, PolicyAdminCharge DOUBLE, AmountAvailableForInvestment DOUBLE,
    ServiceTax DOUBLE, OtherCharge DOUBLE, FundBeforeFMC DOUBLE, FundManagementCharge DOUBLE,
    GuaranteeCharge DOUBLE, LoyaltyAddition DOUBLE, FundValue DOUBLE, GuaranteedCharge DOUBLE,
    SurrenderValue DOUBLE, GuaranteedDeathBenefit DOUBLE, DeathBenefit DOUBLE, TotalFMC DOUBLE,
    FirstName TEXT COLLATE NOCASE, Term DOUBLE, PremiumPaymentTerm DOUBLE, ModalPremium DOUBLE,
    PremiumFrequency TEXT COLLATE NOCASE, IllustrationOption DOUBLE, Yield DOUBLE, ProductType DOUBLE,
    AgentCommission DOUBLE, SalesChannel TEXT COLLATE NOCASE, PremiumType TEXT COLLATE NOCASE,
    Gender TEXT COLLATE NOCASE, Category TEXT COLLATE NOCASE, RequiredPremium DOUBLE,
    TotalFMCPremium DOUBLE, AnnuityScene DOUBLE, AnnuityOtherScene DOUBLE,
    AnnuityOption TEXT COLLATE NOCASE
);
