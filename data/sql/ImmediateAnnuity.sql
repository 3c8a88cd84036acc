-- ImmediateAnnuity: the illustration table(s) its EBI_Generate fills with positional inserts (values in the
-- order the code writes them; the report reads them by position). Column names are descriptive only.
-- Immediate Annuity illustration row.
CREATE TABLE IF NOT EXISTS IA (C1, C2, C3, C4, C5, C6, C7, C8, C9, C10, C11, C12);
