-- Stands in for stored procedure PR_EmployeeSchool_LoadByEmployeeSchoolID: the employee (read by ordinal), then the school links of the person, the primary address (5 text columns) and the phone numbers (4 text columns).
SELECT es.PersonID AS "PersonID", es.SchoolID AS "SchoolID", p.FirstName AS "FirstName", p.MiddleInit AS "MiddleInit",
       p.LastName AS "LastName", p.DOB AS "DOB", p.Gender AS "Gender", p.Email AS "Email", p.PhotoData AS "PhotoData",
       (p.PhotoData IS NOT NULL) AS "HasPhoto", p.IdentificationNumber AS "IdentificationNumber",
       es.PrimaryWorkAreaID AS "PrimaryWorkAreaID", es.IsHidden AS "IsHidden", es.PrimarySchoolID AS "PrimarySchoolID",
       es.EmploymentStatus AS "EmploymentStatus", wa.WorkAreaName AS "PrimaryWorkArea", ps.SchoolName AS "PrimarySchool",
       es.HireDate AS "HireDate", es.EmploymentStatusDate AS "EmploymentStatusDate"
FROM EmployeeSchools es
JOIN Persons p ON p.PersonID = es.PersonID
JOIN WorkAreas wa ON wa.WorkAreaID = es.PrimaryWorkAreaID
JOIN Schools ps ON ps.SchoolID = es.PrimarySchoolID
WHERE es.EmployeeSchoolID = @EmployeeSchoolID;

SELECT o.EmployeeSchoolID AS "EmployeeSchoolID", o.SchoolID AS "SchoolID", o.EmploymentStatus AS "EmploymentStatus"
FROM EmployeeSchools o
WHERE o.PersonID = (SELECT es.PersonID FROM EmployeeSchools es WHERE es.EmployeeSchoolID = @EmployeeSchoolID)
ORDER BY o.EmployeeSchoolID;

SELECT a.Address1 AS "Address1", a.Address2 AS "Address2", a.City AS "City", a.Region AS "Region", a.PostalCode AS "PostalCode"
FROM PersonAddresses a
WHERE a.PersonID = (SELECT es.PersonID FROM EmployeeSchools es WHERE es.EmployeeSchoolID = @EmployeeSchoolID);

SELECT ph.AreaCode AS "AreaCode", ph.PhoneNumber AS "PhoneNumber", ph.Description AS "Description", ph.Extension AS "Extension"
FROM PersonPhones ph
WHERE ph.PersonID = (SELECT es.PersonID FROM EmployeeSchools es WHERE es.EmployeeSchoolID = @EmployeeSchoolID)
ORDER BY ph.SortOrder, ph.PersonPhoneID
