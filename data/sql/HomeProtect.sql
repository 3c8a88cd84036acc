-- HomeProtect: report table HP.
-- Illustration rows the product writes before its report (positional INSERT ... values, so the column count and order follow the code).
CREATE TABLE IF NOT EXISTS [HP] ([c1], [c2], [c3], [c4], [c5], [c6], [c7], [c8], [c9], [c10], [c11], [c12], [c13], [c14], [c15]);
