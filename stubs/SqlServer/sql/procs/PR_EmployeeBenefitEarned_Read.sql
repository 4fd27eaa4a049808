-- Stands in for stored procedure PR_EmployeeBenefitEarned_Read: one benefit-earned row.
SELECT e.EmployeeBenefitEarnedID AS "EmployeeBenefitEarnedID", e.EmployeeSchoolID AS "EmployeeSchoolID", e.PayCodeID AS "PayCodeID",
       e.EarnedDate AS "EarnedDate", e.HoursEarned AS "HoursEarned", e.Comment AS "Comment"
FROM EmployeeBenefitEarned e
WHERE e.EmployeeBenefitEarnedID = @EmployeeBenefitEarnedID
