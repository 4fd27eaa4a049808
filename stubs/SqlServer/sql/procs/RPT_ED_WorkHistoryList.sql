-- Stands in for stored procedure RPT_ED_WorkHistoryList: employment status of the employees of a school as of a date, one row per employee-school link.
SELECT es.EmployeeSchoolID AS "EmployeeSchoolID",
       (p.LastName || ', ' || p.FirstName || CASE WHEN p.MiddleInit <> '' THEN ' ' || p.MiddleInit ELSE '' END)::varchar(110) AS "FullName",
       CASE WHEN es.HireDate > @AsOfDate THEN 'Not Yet Employed' ELSE es.EmploymentStatus END::varchar(50) AS "CurrentStatus",
       COALESCE(es.EmploymentStatusDate, es.HireDate, '1900-01-01'::timestamp) AS "CurrentStatusDate",
       CASE WHEN es.HireDate IS NULL OR es.HireDate > @AsOfDate THEN ''
            ELSE extract(year FROM t.span)::integer || ' yr ' || extract(month FROM t.span)::integer || ' mo'
       END::varchar(30) AS "LengthOfTime"
FROM EmployeeSchools es
JOIN Persons p ON p.PersonID = es.PersonID
CROSS JOIN LATERAL (SELECT age(CASE WHEN es.EmploymentStatus <> 'Currently Employed' AND es.EmploymentStatusDate < @AsOfDate
                                    THEN es.EmploymentStatusDate ELSE @AsOfDate END, es.HireDate) AS span) t
WHERE es.SchoolID = @SchoolID
ORDER BY p.LastName, p.FirstName, es.EmployeeSchoolID
