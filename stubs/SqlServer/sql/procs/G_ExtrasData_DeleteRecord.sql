-- Stands in for stored procedure G_ExtrasData_DeleteRecord: deletes the extras row with that id.
DELETE FROM ExtrasData WHERE ExtraDataID = @ExtraDataID
