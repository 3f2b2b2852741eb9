-- Demo database for 031's sample settings, on the Firebird server the Oracle client stand-in hands on to:
-- a machine table and a read-only user MONITOR (password monitor).
CREATE DATABASE '127.0.0.1:/tmp/oracle-sample/demo.fdb';
CREATE TABLE MACHINE (ID INTEGER, STATUS VARCHAR(20), PARTS INTEGER, SPINDLE_LOAD DOUBLE PRECISION);
INSERT INTO MACHINE VALUES (1, 'RUNNING', 42, 55.5);
CREATE OR ALTER USER MONITOR PASSWORD 'monitor';
GRANT SELECT ON MACHINE TO USER MONITOR;
COMMIT;
