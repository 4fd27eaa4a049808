-- Stands in for stored procedure PR_PayCheckSummary_UpdateCheckNumberPrintDate: records check number and print date on a paycheck, which takes it off the waiting list.
UPDATE PayCheckSummary SET CheckNumber = @CheckNumber, PrintDate = @PrintDate
WHERE PayCheckSummaryID = @CheckSummaryID
