-- Stands in for stored procedure G_ExtrasData_Insert: inserts one extras row and returns its new id.
INSERT INTO ExtrasData (ExtraID, RecordType, SchoolID, KeyValue, Data1, Data2)
VALUES (@ExtraID, @RecordType, @SchoolID, @KeyValue, @Data1, @Data2)
RETURNING ExtraDataID
