-- Stands in for stored procedure G_OptionsSchool_Value_ByDescriptionSchool: the value of a named option for a school, else for its region, else the default value.
SELECT COALESCE(os.Value, r.Value, d.Value) AS "Value"
FROM OptionsDefault d
LEFT JOIN OptionsSchool os ON os.OptionsDefaultID = d.OptionsDefaultID AND os.SchoolID = @SchoolID
LEFT JOIN Schools s ON s.SchoolID = @SchoolID
LEFT JOIN OptionsRegion r ON r.OptionsDefaultID = d.OptionsDefaultID AND r.RegionID = s.RegionID
WHERE lower(d.Description) = lower(@Description)
