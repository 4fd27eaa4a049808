-- Stands in for stored procedure PR_BenefitSummary: per benefit pay code of the employee, hours forward at the start date, hours earned and used (paid on non-void paychecks whose pay period ends) from start to end date, and the ending balance.
SELECT c.PayCodeName AS "PayCodeName",
       (t.EarnedBefore - t.UsedBefore)::numeric(9,2) AS "BalanceForward",
       t.EarnedIn::numeric(9,2) AS "BenefitEarned",
       t.UsedIn::numeric(9,2) AS "BenefitUsed",
       (t.EarnedBefore - t.UsedBefore + t.EarnedIn - t.UsedIn)::numeric(9,2) AS "BalanceEnding",
       c.SortOrder AS "SortOrder", c.CheckStub AS "CheckStub"
FROM PayCodes c
JOIN (SELECT x.PayCodeID,
             SUM(CASE WHEN x.IsUse = 0 AND x.OnDate < @StartDate THEN x.Hours ELSE 0 END) AS EarnedBefore,
             SUM(CASE WHEN x.IsUse = 0 AND x.OnDate >= @StartDate AND x.OnDate <= @EndDate THEN x.Hours ELSE 0 END) AS EarnedIn,
             SUM(CASE WHEN x.IsUse = 1 AND x.OnDate < @StartDate THEN x.Hours ELSE 0 END) AS UsedBefore,
             SUM(CASE WHEN x.IsUse = 1 AND x.OnDate >= @StartDate AND x.OnDate <= @EndDate THEN x.Hours ELSE 0 END) AS UsedIn
      FROM (SELECT e.PayCodeID, e.EarnedDate AS OnDate, e.HoursEarned AS Hours, 0 AS IsUse
            FROM EmployeeBenefitEarned e
            WHERE e.EmployeeSchoolID = @EmployeeSchoolID
            UNION ALL
            SELECT g.PayCodeID, s.PayPeriodEndDate, g.STHours + g.OTHours + g.OPHours, 1
            FROM PayCheckGrossPay g JOIN PayCheckSummary s ON s.PayCheckSummaryID = g.PayCheckSummaryID
            WHERE s.EmployeeSchoolID = @EmployeeSchoolID AND s.VoidDate = '1900-01-01') x
      WHERE x.OnDate <= @EndDate
      GROUP BY x.PayCodeID) t ON t.PayCodeID = c.PayCodeID
WHERE c.IsBenefit
ORDER BY c.SortOrder, c.PayCodeName
