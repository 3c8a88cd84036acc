-- LifeGuard: the illustration table(s) its EBI_Generate fills with positional inserts (values in the
-- order the code writes them; the report reads them by position). Column names are descriptive only.
-- LifeGuard illustration rows, one per policy year.
CREATE TABLE IF NOT EXISTS LG (C1, C2, C3, C4, C5, C6, C7, C8, C9, C10, C11, C12, C13, C14, C15, C16, C17);
