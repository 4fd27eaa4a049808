-- Stands in for stored procedure PR_PayCheckGrossPay_LoadByPayCheckSummaryID: the gross-pay lines of a paycheck (with the FLSA other-pay columns).
SELECT g.PayCheckGrossID AS "PayCheckGrossID", g.PayCheckSummaryID AS "PayCheckSummaryID", g.WorkedSchoolID AS "WorkedSchoolID",
       g.WorkAreaID AS "WorkAreaID", g.PayCodeID AS "PayCodeID", g.STHours AS "STHours", g.OTHours AS "OTHours",
       g.STRate AS "STRate", g.OTRate AS "OTRate", g.Salary AS "Salary", g.OPHours AS "OPHours", g.OPRate AS "OPRate"
FROM PayCheckGrossPay g
WHERE g.PayCheckSummaryID = @PayCheckSummaryId
ORDER BY g.PayCheckGrossID
