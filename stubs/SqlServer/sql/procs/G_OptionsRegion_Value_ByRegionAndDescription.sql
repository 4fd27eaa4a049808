-- Stands in for stored procedure G_OptionsRegion_Value_ByRegionAndDescription: the value of a named option for a region, else the default value.
SELECT COALESCE(r.Value, d.Value) AS "Value"
FROM OptionsDefault d
LEFT JOIN OptionsRegion r ON r.OptionsDefaultID = d.OptionsDefaultID AND r.RegionID = @RegionID
WHERE lower(d.Description) = lower(@Description)
