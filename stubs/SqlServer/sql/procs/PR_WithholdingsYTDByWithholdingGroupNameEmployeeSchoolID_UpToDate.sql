-- Stands in for stored procedure PR_WithholdingsYTDByWithholdingGroupNameEmployeeSchoolID_UpToDate: year-to-date total of one withholding group (or of gross pay for the group name gross) over the non-void paychecks of the employee posted in the calendar year of the post date, up to it.
SELECT CASE WHEN lower(@WithholdingGroupName) = 'gross' THEN
         (SELECT COALESCE(SUM(round(g.STHours * g.STRate, 2) + round(g.OTHours * g.OTRate, 2) + round(g.OPHours * g.OPRate, 2) + g.Salary), 0)
          FROM PayCheckGrossPay g JOIN PayCheckSummary s ON s.PayCheckSummaryID = g.PayCheckSummaryID
          WHERE s.EmployeeSchoolID = @EmployeeSchoolID AND s.VoidDate = '1900-01-01'
            AND s.PostDate >= date_trunc('year', @PostDate) AND s.PostDate <= @PostDate)
       ELSE
         (SELECT COALESCE(SUM(w.Amount), 0)
          FROM PayCheckWithholding w
          JOIN WithholdingGroups wg ON wg.WithholdingGroupID = w.WithholdingGroupID
          JOIN PayCheckSummary s ON s.PayCheckSummaryID = w.PayCheckSummaryID
          WHERE lower(wg.GroupName) = lower(@WithholdingGroupName)
            AND s.EmployeeSchoolID = @EmployeeSchoolID AND s.VoidDate = '1900-01-01'
            AND s.PostDate >= date_trunc('year', @PostDate) AND s.PostDate <= @PostDate)
       END::numeric(12,2) AS "YTDAmount"
