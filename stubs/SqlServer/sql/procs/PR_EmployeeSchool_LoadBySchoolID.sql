-- Stands in for stored procedure PR_EmployeeSchool_LoadBySchoolID: the employees of a school (person and employee-school link).
SELECT es.EmployeeSchoolID AS "EmployeeSchoolID", es.PersonID AS "PersonID", es.SchoolID AS "SchoolID",
       es.PrimarySchoolID AS "PrimarySchoolID", es.PrimaryWorkAreaID AS "PrimaryWorkAreaID", es.IsHidden AS "IsHidden",
       p.FirstName AS "FirstName", p.MiddleInit AS "MiddleInit", p.LastName AS "LastName", p.DOB AS "DOB"
FROM EmployeeSchools es JOIN Persons p ON p.PersonID = es.PersonID
WHERE es.SchoolID = @SchoolID
ORDER BY p.LastName, p.FirstName, es.EmployeeSchoolID
