-- Stands in for stored procedure G_Schools_Read: one school with its region name (the logo switch only limits logo data, none is kept).
SELECT s.SchoolID AS "SchoolID", s.RegionID AS "RegionID", s.Code AS "Code", s.Director AS "Director",
       s.EmailAddress AS "EmailAddress", s.SchoolName AS "SchoolName", s.Address1 AS "Address1", s.Address2 AS "Address2",
       s.City AS "City", s.Region AS "Region", s.PostalCode AS "PostalCode", s.AreaCode1 AS "AreaCode1",
       s.PhoneNumber1 AS "PhoneNumber1", s.AreaCode2 AS "AreaCode2", s.PhoneNumber2 AS "PhoneNumber2",
       s.AreaCodeFax AS "AreaCodeFax", s.FaxNumber AS "FaxNumber", s.SortOrder AS "SortOrder", r.RegionName AS "RegionName"
FROM Schools s JOIN Regions r ON r.RegionID = s.RegionID
WHERE s.SchoolID = @SchoolID
