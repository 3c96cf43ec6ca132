-- Part of the Oracle stand-in: Oracle's one-row table DUAL, which PostgreSQL lacks.
CREATE VIEW DUAL AS SELECT 'X'::VARCHAR(1) AS DUMMY;
