-- Stands in for stored procedure G_MachineSpecificSetting_LoadByMachineName: all stored settings of one machine.
SELECT m.MachineSettingID AS "MachineSettingId", m.MachineName AS "MachineName", m.SettingKey AS "SettingKey", m.SettingValue AS "SettingValue"
FROM MachineSpecificSettings m
WHERE lower(m.MachineName) = lower(@MachineName)
ORDER BY m.SettingKey, m.MachineSettingID
