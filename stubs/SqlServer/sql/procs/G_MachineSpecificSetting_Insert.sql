-- Stands in for stored procedure G_MachineSpecificSetting_Insert: stores one machine setting and returns its new id.
INSERT INTO MachineSpecificSettings (MachineName, SettingKey, SettingValue)
VALUES (@MachineName, @SettingKey, @SettingValue)
RETURNING MachineSettingID
