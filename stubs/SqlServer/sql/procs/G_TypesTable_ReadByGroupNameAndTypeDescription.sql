-- Stands in for stored procedure G_TypesTable_ReadByGroupNameAndTypeDescription: the id of a type row by group and description, ignoring case like the SQL Server default collation.
SELECT t.TypeID AS "TypeId", t.GroupName AS "GroupName", t.TypeDescription AS "TypeDescription"
FROM TypesTable t
WHERE lower(t.GroupName) = lower(@GroupName) AND lower(t.TypeDescription) = lower(@TypeDescription)
ORDER BY t.TypeID
