-- Stands in for stored procedure G_ExtrasData_UpdateRecord: overwrites the extras row with that id.
UPDATE ExtrasData
SET ExtraID = @ExtraID, RecordType = @RecordType, SchoolID = @SchoolID, KeyValue = @KeyValue, Data1 = @Data1, Data2 = @Data2
WHERE ExtraDataID = @ExtraDataID
