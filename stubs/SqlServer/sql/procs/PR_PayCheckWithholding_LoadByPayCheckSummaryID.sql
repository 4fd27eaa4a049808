-- Stands in for stored procedure PR_PayCheckWithholding_LoadByPayCheckSummaryID: the withholding lines of a paycheck with their group.
SELECT w.PayCheckWithholdingID AS "PayCheckWithholdingID", w.PayCheckSummaryID AS "PayCheckSummaryID",
       w.WithholdingGroupID AS "WithholdingGroupID", w.Amount AS "Amount", w.IsExcluded AS "IsExcluded",
       g.SortOrder AS "Sortorder", g.Description AS "Description", g.GroupName AS "GroupName"
FROM PayCheckWithholding w JOIN WithholdingGroups g ON g.WithholdingGroupID = w.WithholdingGroupID
WHERE w.PayCheckSummaryID = @PayCheckSummaryId
ORDER BY g.SortOrder, w.PayCheckWithholdingID
