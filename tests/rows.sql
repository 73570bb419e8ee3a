-- Rows and user for both parts' tests: chrono 1 to @rows in enregistrements, read by IDEALTAKE.
SET @rows = 31;
DELETE FROM TEST03_SERVER.enregistrements;
INSERT INTO TEST03_SERVER.enregistrements (chrono)
  WITH RECURSIVE n (chrono) AS (SELECT 1 UNION ALL SELECT chrono + 1 FROM n WHERE chrono < @rows)
  SELECT chrono FROM n;
CREATE USER IF NOT EXISTS 'IDEALTAKE'@'localhost' IDENTIFIED BY 'test-only';
GRANT SELECT ON TEST03_SERVER.* TO 'IDEALTAKE'@'localhost';
