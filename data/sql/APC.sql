-- Table APC: the advance premium schedule frmAPC (FrmMain's APC button) writes and APC.rpt reads.
-- frmAPC inserts by position (Insert into APC values(...)), so the columns keep this order:
-- row number, name, policy/application number, product or rider name, row type (0 base, 1 ADBR,
-- 2 ABR, 3 IBR, 4 CIR), discount/tax rates in percent, due number and date, premium, discount,
-- tax, extra (XRT) premium with its discount and tax, row total, the schedule's total to pay
-- (set afterwards by "update APC set TotalAmountPay = ..."), sales channel.
CREATE TABLE IF NOT EXISTS APC (
    SlNo INTEGER,
    Name TEXT,
    PolicyNumber TEXT,
    ProductName TEXT,
    RowType INTEGER,
    DiscountRate DOUBLE,
    TaxRate DOUBLE,
    TaxRateXRT DOUBLE,
    TaxRateRider DOUBLE,
    DueNumber INTEGER,
    DueDate TEXT,
    Premium DOUBLE,
    DiscountAmount DOUBLE,
    TaxAmount DOUBLE,
    XRTPremium DOUBLE,
    DiscountAmountXRT DOUBLE,
    TaxAmountXRT DOUBLE,
    TotalAmount DOUBLE,
    TotalAmountPay DOUBLE,
    SalesChannel TEXT
);
