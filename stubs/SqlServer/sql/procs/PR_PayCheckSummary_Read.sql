-- Stands in for stored procedure PR_PayCheckSummary_Read: one paycheck header.
SELECT s.PayCheckSummaryID AS "PayCheckSummaryID", s.EmployeeSchoolID AS "EmployeeSchoolID", s.ZalneVelUserID AS "ZalneVelUserID",
       s.PrintDate AS "PrintDate", s.PayPeriodStartDate AS "PayPeriodStartDate", s.PayPeriodEndDate AS "PayPeriodEndDate",
       s.PostDate AS "PostDate", s.CheckNumber AS "CheckNumber", s.Advance AS "Advance", s.AdvanceRepay AS "AdvanceRepay",
       s.CheckAmount AS "CheckAmount", s.GLAccountID AS "GLAccountID", s.VoidDate AS "VoidDate",
       s.VoidZalnevelUserID AS "VoidZalnevelUserID", s.IsReconciled AS "IsReconciled", s.Comment AS "Comment",
       s.VoidComment AS "VoidComment"
FROM PayCheckSummary s
WHERE s.PayCheckSummaryID = @PayCheckSummaryID
