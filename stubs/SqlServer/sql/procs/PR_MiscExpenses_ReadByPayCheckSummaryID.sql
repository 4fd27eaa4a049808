-- Stands in for stored procedure PR_MiscExpenses_ReadByPayCheckSummaryID: the miscellaneous expense lines of a paycheck.
SELECT m.MiscExpensesID AS "MiscExpensesID", m.PayCheckSummaryID AS "PayCheckSummaryID", m.GLAccountID AS "GLAccountID",
       m.Comment AS "Comment", m.Amount AS "Amount"
FROM MiscExpenses m
WHERE m.PayCheckSummaryID = @PayCheckSummaryID
ORDER BY m.MiscExpensesID
