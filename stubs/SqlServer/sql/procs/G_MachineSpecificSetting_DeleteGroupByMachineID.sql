-- Stands in for stored procedure G_MachineSpecificSetting_DeleteGroupByMachineID: deletes one machine's settings whose key matches a LIKE pattern (a lowercase group name and %).
DELETE FROM MachineSpecificSettings
WHERE lower(MachineName) = lower(@MachineName) AND lower(SettingKey) LIKE @SettingKey
