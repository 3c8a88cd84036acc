-- Structure.mdb: the one-row flag submod.Main reads at start (select * from ChangeStucture, first column
-- parsed as Boolean). False: the database structure needs no update, so VerifyDataBase.exe is not run.
CREATE TABLE ChangeStucture (
    Change BIT NOT NULL
);
INSERT INTO ChangeStucture (Change) VALUES (0);
