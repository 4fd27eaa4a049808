-- Stands in for stored procedure G_WorkArea_GetAll: all work areas.
SELECT w.WorkAreaID AS "WorkAreaId", w.SchoolID AS "SchoolId", w.WorkAreaName AS "WorkAreaName", w.DepartmentID AS "DepartmentID",
       w.IsActive AS "isActive", w.SortOrder AS "SortOrder"
FROM WorkAreas w
ORDER BY w.SchoolID, w.SortOrder, w.WorkAreaName
