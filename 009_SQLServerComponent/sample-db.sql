-- Database for 009's sample settings, served by the SQL Server stand-in (stubs/SqlServer) from a SQLite file.
CREATE TABLE MACHINE (ID INTEGER, STATUS TEXT, PARTS INTEGER, SPINDLE_LOAD REAL);
INSERT INTO MACHINE VALUES (1, 'Running', 42, 63.5);
