-- Stands in for stored procedure G_UserGroupLimits_GetInfoListDetail_ByUserGroupTID: the restriction rows of a user group.
SELECT l.UserGroupTID AS "UserGroupTID", l.Module AS "Module", l.Section AS "Section", l.General AS "General", l.Specific AS "Specific"
FROM UserGroupLimits l
WHERE l.UserGroupTID = @UserGroupTID
ORDER BY l.Module, l.Section, l.General, l.Specific
