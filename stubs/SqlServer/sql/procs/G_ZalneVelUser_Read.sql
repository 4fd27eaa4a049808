-- Stands in for stored procedure G_ZalneVelUser_Read: the application user with the name parts of the person.
SELECT u.ZalneVelUserID AS "ZalneVelUserID", u.Title AS "Title", u.PersonID AS "PersonID", u.Identifier AS "Identifier",
       u.UserName AS "UserName", u.UserGroupTID AS "UserGroupTID", u.IsActive AS "IsActive",
       p.FirstName AS "FirstName", p.MiddleInit AS "MiddleInit", p.LastName AS "LastName"
FROM ZalneVelUsers u JOIN Persons p ON p.PersonID = u.PersonID
WHERE u.ZalneVelUserID = @ZalneVelUserID
