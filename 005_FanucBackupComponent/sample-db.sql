-- Backup database for 005's Oracle sample settings, on the Firebird server the Oracle client stand-in hands on to:
-- a BACKUP table and a user BACKUP (password backup) that may insert into it.
CREATE DATABASE '127.0.0.1:/tmp/fanuc-backup-sample/backup.fdb';
CREATE TABLE BACKUP (PART DOUBLE PRECISION, VARIABLE_NUMBER INTEGER, VARIABLE_VALUE DOUBLE PRECISION);
CREATE OR ALTER USER BACKUP PASSWORD 'backup';
GRANT SELECT, INSERT ON BACKUP TO USER BACKUP;
COMMIT;
