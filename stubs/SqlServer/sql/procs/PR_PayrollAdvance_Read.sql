-- Stands in for stored procedure PR_PayrollAdvance_Read: the carried-forward advance balance of an employee.
SELECT a.EmployeeSchoolID AS "EmployeeSchoolID", a.AdvanceForward AS "AdvanceForward"
FROM PayrollAdvance a
WHERE a.EmployeeSchoolID = @EmployeeSchoolID
