-- Stands in for stored procedure PR_PayCheckSummary_AdvancePaymentsDueByEmployeeSchoolID_UpToDate: payroll advances minus repayments of the employee on paychecks posted up to the date and not voided.
SELECT COALESCE(SUM(s.Advance - s.AdvanceRepay), 0)::numeric(12,2) AS "AdvanceDue"
FROM PayCheckSummary s
WHERE s.EmployeeSchoolID = @EmployeeSchoolID AND s.PostDate <= @PostDate AND s.VoidDate = '1900-01-01'
