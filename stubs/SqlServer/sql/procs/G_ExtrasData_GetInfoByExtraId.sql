-- Stands in for stored procedure G_ExtrasData_GetInfoByExtraId: every extras row of one extra module, across all schools.
SELECT e.ExtraDataID AS "ExtraDataID", e.ExtraID AS "ExtraID", e.RecordType AS "RecordType", e.SchoolID AS "SchoolID",
       e.KeyValue AS "KeyValue", e.Data1 AS "Data1", e.Data2 AS "Data2"
FROM ExtrasData e
WHERE e.ExtraID = @ExtraID
ORDER BY e.ExtraDataID
