-- Stands in for stored procedure PR_PayCheckSummary_GetInfoForBatchPrintForDirectDeposit: the paychecks of a school on one checkbook still waiting to be paid (no print date, not voided).
SELECT es.PersonID AS "PersonID", pcs.PayCheckSummaryID AS "CheckSummaryID",
       (p.FirstName || ' ' || p.LastName)::varchar(101) AS "PaidToName", pcs.PostDate AS "PostDate", pcs.CheckAmount AS "CheckAmount"
FROM PayCheckSummary pcs
JOIN EmployeeSchools es ON es.EmployeeSchoolID = pcs.EmployeeSchoolID
JOIN Persons p ON p.PersonID = es.PersonID
WHERE pcs.GLAccountID = @GLAccountID AND es.SchoolID = @SchoolID
  AND pcs.PrintDate = '1900-01-01' AND pcs.VoidDate = '1900-01-01'
ORDER BY p.LastName, p.FirstName, pcs.PostDate, pcs.PayCheckSummaryID
