-- Stand-in schema: the run log that the end of a run (modTransfer, cbErrorLog "valralia_errorlog") writes, one row
-- per log entry with the fields of RalleBex's ErrorLogEntry. Loaded into each shop database (the log goes to the
-- shop's MySQL connection) and into valralia_log (the separate MySQL log database set in frmLoggingOptions).
CREATE TABLE IF NOT EXISTS `valralia_errorlog` (
  `id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `dtTimestamp` DATETIME NULL,
  `Severity` INT NULL,
  `ModuleName` VARCHAR(255) NULL,
  `FunctionName` VARCHAR(255) NULL,
  `IDNumber` VARCHAR(255) NULL,
  `ErrorNumber` INT NULL,
  `Message` TEXT NULL,
  `Explanation` TEXT NULL
);
