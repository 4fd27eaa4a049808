-- Stands in for stored procedure G_CheckPrintingSettings_ReadByCheckPrintingContext: the saved check layout of one print context.
SELECT c.PrintSettingsID AS "PrintSettingsID", c.PrintContext AS "PrintContext", c.PrintSettings AS "PrintSettings", c.DateSaved AS "DateSaved"
FROM CheckPrintingSettings c
WHERE c.PrintContext = @CheckPrintingContext
