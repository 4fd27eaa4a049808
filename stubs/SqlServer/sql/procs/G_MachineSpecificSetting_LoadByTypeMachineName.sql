-- Stands in for stored procedure G_MachineSpecificSetting_LoadByTypeMachineName: the settings of one machine in one group, i.e. keys starting with the type name and an underscore.
SELECT m.MachineSettingID AS "MachineSettingId", m.MachineName AS "MachineName", m.SettingKey AS "SettingKey", m.SettingValue AS "SettingValue"
FROM MachineSpecificSettings m
WHERE lower(m.MachineName) = lower(@MachineName) AND lower(m.SettingKey) LIKE lower(@Type) || '\_%'
ORDER BY m.SettingKey, m.MachineSettingID
