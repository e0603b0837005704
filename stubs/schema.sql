-- Stand-in for the Access file ΜΑΘΗΤΕΣ.MDB: the table that frmMain reads, empty, for SQLite.
-- sqlite3 ΜΑΘΗΤΕΣ.MDB < stubs/schema.sql
CREATE TABLE ΜΑΘΗΤΕΣ (ID integer primary key, ΕΠΩΝΥΜΟ text, ΟΝΟΜΑ text, ΕΤΟΣ_ΓΕΝΝΗΣΗΣ integer);
