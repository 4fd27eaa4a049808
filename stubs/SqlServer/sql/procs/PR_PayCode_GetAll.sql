-- Stands in for stored procedure PR_PayCode_GetAll: all pay codes.
SELECT c.PayCodeID AS "PayCodeId", c.GLAccountID AS "GLAccountId", c.PayCodeName AS "PayCodeName", c.PayOT AS "PayOT",
       c.IsActive AS "IsActive", c.SortOrder AS "SortOrder", c.IsBenefit AS "IsBenefit", c.CheckStub AS "CheckStub"
FROM PayCodes c
ORDER BY c.SortOrder, c.PayCodeName
