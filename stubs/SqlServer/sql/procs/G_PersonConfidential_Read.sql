-- Stands in for stored procedure G_PersonConfidential_Read: the masked SSN (ordinal 0) and encrypted SSN (ordinal 1) of a person.
SELECT c.VisibleSSN AS "VisibleSSN", c.EncryptedSSN AS "EncryptedSSN", c.PersonID AS "PersonID"
FROM PersonConfidential c
WHERE c.PersonID = @PersonID
