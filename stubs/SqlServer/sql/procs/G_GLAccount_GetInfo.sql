-- Stands in for stored procedure G_GLAccount_GetInfo: the chart of accounts with its flags, in account-number order (IsInUse = referenced by a paycheck, pay code or expense line).
SELECT g.GLAccountType AS "GLAccountType", g.GLAccountTypeID AS "GLAccountTypeID", g.GLAccountGroupID AS "GLAccountGroupID",
       g.SortOrder AS "SortOrder", g.GLAccountID AS "GLAccountID", g.GLAccountNumber AS "GLAccountNumber",
       g.Description AS "Description", g.IsBankAccount AS "IsBankAccount", g.IsActive AS "IsActive",
       g.IsCheckBook AS "IsCheckBook",
       (EXISTS (SELECT 1 FROM PayCheckSummary p WHERE p.GLAccountID = g.GLAccountID)
        OR EXISTS (SELECT 1 FROM PayCodes c WHERE c.GLAccountID = g.GLAccountID)
        OR EXISTS (SELECT 1 FROM MiscExpenses m WHERE m.GLAccountID = g.GLAccountID)) AS "IsInUse",
       g.BankAcctSortOrder AS "BankAcctSortOrder"
FROM GLAccounts g
ORDER BY g.GLAccountNumber, g.Description
