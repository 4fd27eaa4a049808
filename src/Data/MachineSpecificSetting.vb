' Keeps per-machine key/value settings in a database table and serves them through shared
' GetSetting and SetSetting calls. Each instance is one row (id, machine name, key, value) that
' inserts, reads, updates and deletes itself through stored procedures. All shared members work on
' one cached collection plus a dictionary keyed by the setting's enum description, both tied to
' the current machine identifier; changing the identifier drops both so the next load fetches that
' machine's rows. LoadCollectionFromDB fills the cache on first use, replaces it once it is more
' than two minutes old, and rebuilds the dictionary whenever it loaded. Reads add a missing key
' with its trimmed default, writes change or add the entry, and both save the collection only when
' asked and it holds changes. The private config routines copy older app-config values in through
' WriteSetting and then set those config entries back to defaults.
Imports PayrollDirectDeposit.DataAccessLayer
Imports PayrollDirectDeposit.Data.Collections
Imports PayrollDirectDeposit.Support
Imports System.Configuration
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms
Namespace Data
''' <summary>
''' One setting row, plus shared state and methods that cache every row for the current machine
''' identifier and hand values out by enum key.
''' </summary>
Public NotInheritable Class MachineSpecificSetting
    Inherits Support.Base.EditableDataType
    '
    Private Shared _SettingsCollection As MachineSpecificSettingCollection
    ''' <summary>
    ''' Maps each SettingKey to the same object held in _SettingsCollection, so an edit through
    ''' either is seen by both; rebuilt from the collection on each load.
    ''' </summary>
    Private Shared _SettingsDictionay As Dictionary(Of String, MachineSpecificSetting)
    ''' <summary>
    ''' Time of the last load; LoadCollectionFromDB reloads once this is more than RELOAD_MINUTES
    ''' old.
    ''' </summary>
    Private Shared _SettingsLoaded As Date
    Private Const RELOAD_MINUTES As Int32 = 2
    ''' <summary>
    ''' True while an explicit identifier is in force (set by the overloads that take one); False
    ''' makes WriteSetting and the UniqueIdentifier property detect the identifier again.
    ''' </summary>
    Private Shared _IDSet As Boolean
    ''' <summary>
    ''' When False, WriteSetting skips LoadCollectionFromDB and relies on the collection and
    ''' dictionary already being loaded.
    ''' </summary>
    Private Shared _LoadDB As Boolean = True
    '
    Private _machineSettingId As Int32
    ''' <summary>
    ''' Machine identifier the row belongs to, stored trimmed.
    ''' </summary>
    Private _machineName As String
    ''' <summary>
    ''' Enum description of the setting, used unchanged as the dictionary key.
    ''' </summary>
    Private _settingKey As String
    Private _settingValue As String
    '
    Private Shared _UniqueIdentifier As String = String.Empty
    ''' <summary>
    ''' Reading this also updates the shared identifier that GetSetting and SetSetting compare
    ''' against when deciding whether to drop the cache.
    ''' </summary>
    Public Shared ReadOnly Property UniqueIdentifier() As String
        Get
            ' Without an explicit identifier it is detected again on every read. One passed to
            ' GetSetting or SetSetting stays in use, so the cache keeps matching it.
            If (Not (_IDSet)) Then
                _UniqueIdentifier = String.Empty
            End If
            GetIdentifier()
            Return _UniqueIdentifier
        End Get
    End Property
    ''' <summary>
    ''' Setting group used for the first load; ReadSetting picks the member and LoadCollectionFromDB
    ''' passes its name as text.
    ''' </summary>
    Private Enum ReadType
        Zalnevel
        Checkin
        Timeclock
    End Enum

    Private Shared Sub CheckLogOn()
    End Sub
    '
    Public Shared Function GetSetting(ByVal uniqueIdentifier As String, ByVal key As MachineSpecificSettings, ByVal defaultValue As String, Optional saveCollection As Boolean = True) As String
        CheckLogOn()
        ' The flag stays True after this call, so the UniqueIdentifier property and WriteSetting
        ' keep the given identifier instead of detecting one.
        _IDSet = True
        ' Compared ignoring case under the current culture: "FrontDesk" after "frontdesk" keeps
        ' the cache, while any other name drops collection and dictionary so the next load fetches
        ' that machine's rows.
        If (Not (_UniqueIdentifier.Equals(uniqueIdentifier, StringComparison.CurrentCultureIgnoreCase))) Then
            _UniqueIdentifier = uniqueIdentifier
            _SettingsCollection = Nothing
            _SettingsDictionay = Nothing
        End If
        Return ReadSetting(key, defaultValue, saveCollection)
    End Function
    ''' <summary>
    ''' Same read, but for the identifier detected from the command line, remote client name or
    ''' machine name.
    ''' </summary>
    Public Shared Function GetSetting(ByVal key As MachineSpecificSettings, ByVal defaultValue As String, Optional saveCollection As Boolean = True) As String
        ' Clearing the flag and the field makes GetIdentifier detect afresh, since it only detects
        ' when the field is empty.
        _IDSet = False
        CheckLogOn()
        Dim oldID As String = _UniqueIdentifier
        _UniqueIdentifier = String.Empty
        GetIdentifier()
        ' The cache is dropped only when the detected identifier differs, ignoring case ordinally,
        ' from the one the cache was built for.
        If (Not (oldID.Equals(_UniqueIdentifier, StringComparison.OrdinalIgnoreCase))) Then
            _SettingsCollection = Nothing
            _SettingsDictionay = Nothing
        End If
        Return ReadSetting(key, defaultValue, saveCollection)
    End Function
    ''' <summary>
    ''' Shared read path for both GetSetting overloads; the identifier and cache must already be
    ''' settled by the caller.
    ''' </summary>
    Private Shared Function ReadSetting(ByVal key As MachineSpecificSettings, ByVal defaultValue As String, Optional saveCollection As Boolean = True) As String
        Dim value As String = String.Empty
        ' The description string is both the dictionary key and the SettingKey stored in the
        ' table.
        Dim s As String = EnumHelper.GetDescription(key)
        Dim r As ReadType
        ' The description's first letter picks the group loaded on first use. "P..." loads
        ' Zalnevel, "T..." loads Timeclock, and anything else loads Checkin. The match is
        ' case-sensitive.
        If (s.StartsWith("P")) Then
            r = ReadType.Zalnevel
        ElseIf (s.StartsWith("T")) Then
            r = ReadType.Timeclock
        Else
            r = ReadType.Checkin
        End If
        ' Loads only on first use or after the two-minute window; otherwise the cached collection
        ' is reused as is.
        LoadCollectionFromDB(_UniqueIdentifier, s, r)
        Dim founditem As Boolean = False
        ' Guards the lookup below in case no dictionary has been built yet.
        If (_SettingsDictionay Is Nothing) Then
            _SettingsDictionay = New Dictionary(Of String, MachineSpecificSetting)
        End If
        If (_SettingsDictionay.ContainsKey(s)) Then
            founditem = True
            value = _SettingsDictionay(s).SettingValue
        End If
        ' A missing key is added with the trimmed default, so a default of " Arial " returns and
        ' stores "Arial", and the row exists for later reads and edits.
        If (Not (founditem)) Then
            Dim ms As MachineSpecificSetting = New MachineSpecificSetting
            ms.MachineName = _UniqueIdentifier
            ms.SettingKey = s
            ms.SettingValue = defaultValue.Trim
            value = defaultValue.Trim
            _SettingsCollection.Add(ms)
            _SettingsDictionay.Add(s, ms)
        End If
        ' With saveCollection False the new row stays pending until a later call saves, the
        ' two-minute refresh saves it before reloading, or a reset saves it before deleting.
        If (saveCollection) Then
            If (_SettingsCollection.IsDirty) Then
                _SettingsCollection.SaveChanges()
            End If
        End If
        Return value
    End Function
    '
    Public Shared Property CheckinSettings As Dictionary(Of MachineSpecificSettings, String)

    ''' <summary>
    ''' Writes every pair in CheckinSettings but lets only the last one save, so the whole batch is
    ''' stored by one SaveChanges call; for three pairs the flags are False, False, True.
    ''' </summary>
    Public Shared Sub SetSettings()
        Dim i As Int32
        ' Holding the dictionary's lock keeps other threads that lock it from changing it during
        ' the loop; the property must be assigned first, as SyncLock on Nothing throws.
        SyncLock CheckinSettings
            ' With an empty dictionary max is -1 and the loop never runs, so nothing is written or
            ' saved.
            Dim max As Int32 = CheckinSettings.Count - 1
            For Each setting As KeyValuePair(Of MachineSpecificSettings, String) In CheckinSettings
                ' i starts at 0 and counts pairs, so (i = max) is True only on the last pair.
                SetSetting(setting.Key, setting.Value, (i = max))
                i += 1
            Next
        End SyncLock
    End Sub
    ''' <summary>
    ''' Write path for the detected identifier; like the matching GetSetting, it drops the cache
    ''' only when the detected identifier changed.
    ''' </summary>
    Public Shared Sub SetSetting(ByVal key As MachineSpecificSettings, ByVal value As String, Optional saveCollection As Boolean = True)
        _IDSet = False
        CheckLogOn()
        Dim oldID As String = _UniqueIdentifier
        _UniqueIdentifier = String.Empty
        GetIdentifier()
        ' Compared with VB's = operator, which follows Option Compare, rather than the explicit
        ' comparisons used by the other overloads.
        If (Not (oldID = _UniqueIdentifier)) Then
            _SettingsCollection = Nothing
            _SettingsDictionay = Nothing
        End If
        WriteSetting(key, value, saveCollection)
    End Sub
    ''' <summary>
    ''' Write path for a caller-given identifier; it stays in force because the flag is left True.
    ''' </summary>
    Public Shared Sub SetSetting(ByVal uniqueIdentifier As String, ByVal key As MachineSpecificSettings, ByVal value As String, Optional saveCollection As Boolean = True)
        _IDSet = True
        CheckLogOn()
        If (Not (_UniqueIdentifier.Equals(uniqueIdentifier, StringComparison.CurrentCultureIgnoreCase))) Then
            _UniqueIdentifier = uniqueIdentifier
            _SettingsCollection = Nothing
            _SettingsDictionay = Nothing
        End If
        WriteSetting(key, value, saveCollection)
    End Sub
    '
    Private Shared Sub WriteSetting(ByVal key As MachineSpecificSettings, ByVal value As String, Optional saveCollection As Boolean = True)
        ' Callers such as the config routines reach here without the public overloads, so the
        ' identifier is detected again when no explicit one is set; clearing the field first is
        ' needed because GetIdentifier only fills an empty field.
        If (Not (_IDSet)) Then
            _UniqueIdentifier = String.Empty
            GetIdentifier()
        End If
        Dim s As String = EnumHelper.GetDescription(key)
        ' Skipping the load assumes the dictionary is already built; with _LoadDB True an expired
        ' cache is saved and reloaded before the lookup below.
        If (_LoadDB) Then
            LoadCollectionFromDB(_UniqueIdentifier, String.Empty)
        End If
        If (_SettingsDictionay.ContainsKey(s)) Then
            ' String.Equals here is ordinal and case-sensitive and uses the value before trimming,
            ' so changing "X" to "x" counts as an edit while an equal value leaves the row
            ' untouched.
            If (Not _SettingsDictionay(s).SettingValue.Equals(value)) Then
                Dim index As Int32 = _SettingsCollection.IndexOf(_SettingsDictionay(s))
                ' The dictionary's own entry is found in the collection (unsaved items all have
                ' primary key 0, so the key cannot tell them apart) and edited inside
                ' BeginEdit/EndEdit, and the dictionary is pointed at that same entry.
                _SettingsCollection(index).BeginEdit()
                _SettingsCollection(index).SettingValue = value.Trim
                _SettingsCollection(index).EndEdit()
                _SettingsDictionay(s) = _SettingsCollection(index)
            End If
        Else
            ' An unknown key becomes a new row for the current identifier with the trimmed value,
            ' added to both collection and dictionary.
            Dim ms As MachineSpecificSetting = New MachineSpecificSetting
            ms.MachineName = _UniqueIdentifier
            ms.SettingKey = s
            ms.SettingValue = value.Trim
            _SettingsCollection.Add(ms)
            _SettingsDictionay.Add(s, ms)
        End If
        ' Nothing is sent to the database unless the caller asks and the collection reports
        ' changes.
        If (saveCollection) Then
            If (_SettingsCollection.IsDirty) Then
                _SettingsCollection.SaveChanges()
            End If
        End If
    End Sub
    '
    Public Shared Sub ResetSettingsGroupByMachineID(ByVal uniqueIdentifier As String, ByVal groupDescription As String)
        ' Switches to the given identifier first, dropping the cache when it differs ignoring
        ' case, so the delete and reload target that machine.
        If (Not (_UniqueIdentifier.Equals(uniqueIdentifier, StringComparison.CurrentCultureIgnoreCase))) Then
            _UniqueIdentifier = uniqueIdentifier
            _SettingsCollection = Nothing
            _SettingsDictionay = Nothing
        End If
        ResetSettings(groupDescription)
    End Sub
    ''' <summary>
    ''' Uses the identifier already in force; GetIdentifier detects one only when the field is
    ''' empty, so an earlier explicit identifier is kept.
    ''' </summary>
    Public Shared Sub ResetSettingsGroupByMachineID(ByVal groupDescription As String)
        GetIdentifier()
        ResetSettings(groupDescription)
    End Sub
    ''' <summary>
    ''' Removes the group's keys for every machine, not only the current one.
    ''' </summary>
    Public Shared Sub ResetSettingsEntireGroup(ByVal groupDescription As String)
        ResetEntireGroup(groupDescription)
    End Sub
    ''' <summary>
    ''' Deletes all of one machine's settings whose key starts with the group text, then reloads
    ''' that machine's cache from what remains.
    ''' </summary>
    Private Shared Sub ResetSettings(ByVal groupDescription As String)
        CheckLogOn()
        ' Pending changes are saved before the delete so they are not lost when the collection is
        ' dropped below. A collection not loaded (or just dropped for another machine) has none.
        If ((Not (_SettingsCollection Is Nothing)) AndAlso _SettingsCollection.IsDirty) Then
            _SettingsCollection.SaveChanges()
        End If
        ' The group becomes a lower-case prefix pattern, e.g. "TimeClock" turns into "timeclock%",
        ' which the stored procedure receives as @SettingKey.
        groupDescription = String.Format("{0}%", groupDescription.ToLower)
        Using db As SqlDataAccessLayer = New SqlDataAccessLayer()
            db.CreateConnection(DatabaseHelper.GetConnectionString(), Nothing)
            db.Query = "G_MachineSpecificSetting_DeleteGroupByMachineID"
            ' Only rows for the current identifier are deleted.
            db.AddParameter("@MachineName", _UniqueIdentifier)
            db.AddParameter("@SettingKey", groupDescription)
            db.ExecuteNonQuery()
        End Using
        ' Dropping the collection forces LoadCollectionFromDB to take its first-use path and
        ' rebuild the dictionary, so deleted keys no longer resolve from the cache.
        _SettingsCollection = Nothing
        _LoadDB = False
        ' With the collection dropped, this reload uses the default Zalnevel type and rebuilds the
        ' dictionary from the rows still in the database.
        LoadCollectionFromDB(_UniqueIdentifier, String.Empty)
        ' _LoadDB is read only by WriteSetting, so this matters only if a write runs while the
        ' reload is in progress.
        _LoadDB = True
    End Sub
    ''' <summary>
    ''' Same save, delete and reload sequence as ResetSettings, except the delete is not limited by
    ''' machine name.
    ''' </summary>
    Private Shared Sub ResetEntireGroup(ByVal groupDescription As String)
        CheckLogOn()
        If ((Not (_SettingsCollection Is Nothing)) AndAlso _SettingsCollection.IsDirty) Then
            _SettingsCollection.SaveChanges()
        End If
        ' Same prefix pattern as in ResetSettings, e.g. "Checkin" becomes "checkin%".
        groupDescription = String.Format("{0}%", groupDescription.ToLower)
        Using db As SqlDataAccessLayer = New SqlDataAccessLayer()
            db.CreateConnection(DatabaseHelper.GetConnectionString(), Nothing)
            db.Query = "G_MachineSpecificSetting_DeleteEntireGroup"
            db.AddParameter("@SettingKey", groupDescription)
            db.ExecuteNonQuery()
        End Using
        _SettingsCollection = Nothing
        ' Reloads the current identifier's cache with the default ReadType, as ResetSettings does.
        LoadCollectionFromDB(_UniqueIdentifier, String.Empty)
    End Sub
    '
    Private Shared Sub GetIdentifier()
        ' Only an empty field is filled, which is why callers clear it when they want a fresh
        ' detection.
        If (_UniqueIdentifier = String.Empty) Then
            ' Element 0 is the program path, so element 1 is the first real argument.
            If (Environment.GetCommandLineArgs.Length > 1) Then
                _UniqueIdentifier = Environment.GetCommandLineArgs(1).Trim.ToLower
                ' The argument is trimmed, lower-cased and stripped of spaces, e.g. " Front Desk 2
                ' " becomes "frontdesk2".
                _UniqueIdentifier = _UniqueIdentifier.Replace(" ", String.Empty)
            Else
                If (SystemInformation.TerminalServerSession) Then
                    'Need to get the client name (tablet or computer name) so we can setup different things for users when they plug in their tops to their tablets. 
                    'Else, each time they unplug from the top and then plug back into their tablet, they loose their settings.
                    Dim clientName As String = System.Environment.ExpandEnvironmentVariables("%ClientName%")
                    ' ExpandEnvironmentVariables leaves an undefined variable as written, so a
                    ' result still holding "%" means no client name is set and the machine name is
                    ' used instead.
                    If (Not (clientName Is Nothing)) Then
                        If (clientName.Contains("%")) Then
                            _UniqueIdentifier = Environment.MachineName.Trim.ToLower
                        Else
                            _UniqueIdentifier = clientName.Trim.ToLower
                        End If
                    Else
                        _UniqueIdentifier = clientName.Trim.ToLower
                    End If
                Else
                    ' A local session uses the machine name, trimmed and lower-cased.
                    _UniqueIdentifier = Environment.MachineName.Trim.ToLower
                End If
            End If
        End If
    End Sub
    '
    Private Shared Sub LoadCollectionFromDB(ByVal machineIdentifier As String, ByVal keyString As String, Optional ByVal loadType As ReadType = ReadType.Zalnevel)
        ' Set by either load below; when both are skipped the dictionary is left as it is.
        Dim load As Boolean
        ' First use, or after the identifier changed or a reset dropped the collection.
        If (_SettingsCollection Is Nothing) Then
            ' Only this first load is filtered by ReadType. The member name ("Zalnevel", "Checkin"
            ' or "Timeclock") is passed to the loader as text.
            _SettingsCollection = MachineSpecificSettingCollection.LoadByTypeMachineName(machineIdentifier, loadType.ToString)
            ' Starts the two-minute window checked just below, so a fresh load is not immediately
            ' reloaded.
            _SettingsLoaded = Now
            load = True
        End If
        ' Example: loaded at 10:00:00, a call at 10:02:01 reloads but one at 10:01:59 does not.
        ' Pending changes are saved first so they are not lost with the old collection, and the
        ' reload uses LoadByMachineName, which is given no ReadType.
        If (_SettingsLoaded.AddMinutes(RELOAD_MINUTES) < Now) Then
            If (_SettingsCollection.IsDirty) Then
                _SettingsCollection.SaveChanges()
            End If
            _SettingsCollection = MachineSpecificSettingCollection.LoadByMachineName(machineIdentifier)
            _SettingsLoaded = Now
            load = True
        End If
        ' Clearing the existing dictionary in place instead of replacing it keeps the same object
        ' in the shared field.
        If (load) Then
            If (_SettingsDictionay Is Nothing) Then
                _SettingsDictionay = New Dictionary(Of String, MachineSpecificSetting)
            Else
                _SettingsDictionay.Clear()
            End If
            For Each ms As MachineSpecificSetting In _SettingsCollection
                ' If two loaded rows share a key, the later one in the collection replaces the
                ' earlier in the dictionary.
                If (Not (_SettingsDictionay.ContainsKey(ms.SettingKey))) Then
                    _SettingsDictionay.Add(ms.SettingKey, ms)
                Else
                    _SettingsDictionay(ms.SettingKey) = ms
                End If
            Next
        End If
        If (Not (keyString.Equals(String.Empty))) Then
            If (_SettingsDictionay.ContainsKey(keyString)) Then
            End If
        End If
    End Sub
    '
    'This is here so the old settings pages (changed to new code on the new machine specific settings pages) will still work.
    '
    'Zalnevel.exe.config
    Private Shared Sub ReadFromZalnevel()
        ' The config object is handed to AppSettingsHelper for each read and each reset below.
        Dim config As System.Configuration.Configuration = AppSettingsHelper.OpenConfiguration()
        Try
            Dim zebraprintersize As String
            ' Each setting is read from the config with its old default and written without
            ' saving; only the last write passes True, so one SaveChanges stores them all.
            WriteSetting(MachineSpecificSettings.Zalnevel_LedgerReceiptPrinterName, AppSettingsHelper.GetSetting(config, "LedgerReceiptPrinterName", "Use Default Printer", False), False)
            WriteSetting(MachineSpecificSettings.Zalnevel_LedgerReceiptFontName, AppSettingsHelper.GetSetting(config, "LedgerReceiptFontName", "Arial", False), False)
            WriteSetting(MachineSpecificSettings.Zalnevel_PaycheckPrinterName, AppSettingsHelper.GetSetting(config, "PaycheckPrinterName", "Use Default Printer", False), False)
            WriteSetting(MachineSpecificSettings.Zalnevel_PaycheckFontName, AppSettingsHelper.GetSetting(config, "PaycheckFontName", "Arial", False), False)
            WriteSetting(MachineSpecificSettings.Zalnevel_LettersPrinterName, AppSettingsHelper.GetSetting(config, "LettersPrinterName", "Use Default Printer", False), False)
            WriteSetting(MachineSpecificSettings.Zalnevel_LettersFontName, AppSettingsHelper.GetSetting(config, "LettersFontName", "Arial", False), False)
            WriteSetting(MachineSpecificSettings.Zalnevel_DefaultDocsDirectory, AppSettingsHelper.GetSetting(config, "DefaultDocsDirectory", String.Empty, False), False)
            zebraprintersize = AppSettingsHelper.GetSetting(config, "LedgerReceiptZebraPrinterSize", "0", False)
            ' Only "0" or "1" is kept; any other stored value, such as "2" or "", becomes "0".
            If (zebraprintersize <> "0" AndAlso zebraprintersize <> "1") Then
                zebraprintersize = "0"
            End If
            WriteSetting(MachineSpecificSettings.Zalnevel_LedgerReceiptZebraPrinterSize, zebraprintersize, False)
            WriteSetting(MachineSpecificSettings.Zalnevel_LedgerReceiptIsZebraPrinter, AppSettingsHelper.GetSetting(config, "LedgerReceiptIsZebraPrinter", "False", False), False)
            WriteSetting(MachineSpecificSettings.Zalnevel_LedgerReceiptZebraHasCutter, AppSettingsHelper.GetSetting(config, "LedgerReceiptZebraHasCutter", "False", False), False)
            WriteSetting(MachineSpecificSettings.Zalnevel_PrinterDriver, AppSettingsHelper.GetSetting(config, "PrinterDriver", String.Empty, False), False)
            WriteSetting(MachineSpecificSettings.Zalnevel_ReceptionistDoorControllerCommport, AppSettingsHelper.GetSetting(config, "ReceptionistDoorControllerCommport", "Off", False), False)
            WriteSetting(MachineSpecificSettings.Zalnevel_ReceptionistDoorControllerDuration, AppSettingsHelper.GetSetting(config, "ReceptionistDoorControllerDuration", "Off", False), False)
            WriteSetting(MachineSpecificSettings.Zalnevel_CheckPrinterOffsetX, AppSettingsHelper.GetSetting(config, "CheckPrinterOffsetX", "0", False), False)
            ' This last write saves the whole batch of pending changes.
            WriteSetting(MachineSpecificSettings.Zalnevel_CheckPrinterOffsetY, AppSettingsHelper.GetSetting(config, "CheckPrinterOffsetY", "0", False), True)
            '
            'START - This section removes the entries from the config file for the old ones by setting them to what they were being set to in the Basemodule.
            AppSettingsHelper.SetSetting(config, "LedgerReceiptPrinterName", "Use Default Printer")
            AppSettingsHelper.SetSetting(config, "LedgerReceiptFontName", "Arial")
            AppSettingsHelper.SetSetting(config, "PaycheckPrinterName", "Use Default Printer")
            AppSettingsHelper.SetSetting(config, "PaycheckFontName", "Arial")
            AppSettingsHelper.SetSetting(config, "LettersPrinterName", "Use Default Printer")
            AppSettingsHelper.SetSetting(config, "LettersFontName", "Arial")
            AppSettingsHelper.SetSetting(config, "DefaultDocsDirectory", String.Empty)
            AppSettingsHelper.SetSetting(config, "LedgerReceiptZebraPrinterSize", "0")
            AppSettingsHelper.SetSetting(config, "LedgerReceiptIsZebraPrinter", "False")
            AppSettingsHelper.SetSetting(config, "LedgerReceiptZebraHasCutter", "False")
            AppSettingsHelper.SetSetting(config, "PrinterDriver", String.Empty)
            AppSettingsHelper.SetSetting(config, "ReceptionistDoorControllerCommport", "Off")
            AppSettingsHelper.SetSetting(config, "ReceptionistDoorControllerDuration", "Off")
            AppSettingsHelper.SetSetting(config, "CheckPrinterOffsetX", "0")
            AppSettingsHelper.SetSetting(config, "CheckPrinterOffsetY", "0")
            'END
        Finally
            config = Nothing
            ' Set True even when a step throws, so later WriteSetting calls go back to loading the
            ' cache.
            _LoadDB = True
        End Try
    End Sub
    '
    Private Shared Sub ReadFromTimeclock()
        ' Chooses between the per-machine and the shared time clock values in the config according
        ' to whether an explicit identifier is in force.
        Dim config As System.Configuration.Configuration = AppSettingsHelper.OpenConfiguration()
        Try
            ' While False, every WriteSetting below skips the load and expiry check and uses the
            ' cache already held.
            _LoadDB = False
            If (_IDSet) Then
                LoadSpecificTCSettings(config)
            Else
                LoadNonSpecificTCSettings(config)
            End If
        Finally
            config = Nothing
            _LoadDB = True
        End Try
    End Sub
    ''' <summary>
    ''' Config keys are prefixed with the identifier, e.g. identifier "frontdesk2" reads
    ''' "frontdesk2-TabletName".
    ''' </summary>
    Private Shared Sub LoadSpecificTCSettings(ByVal config As System.Configuration.Configuration)
        WriteSetting(MachineSpecificSettings.TimeClock_TabletName, AppSettingsHelper.GetSetting(config, $"{_UniqueIdentifier}-TabletName", String.Empty, True), False)
        WriteSetting(MachineSpecificSettings.TimeClock_FingerReader, AppSettingsHelper.GetSetting(config, $"{_UniqueIdentifier}-FingerReader", String.Empty, True), False)
        WriteSetting(MachineSpecificSettings.TimeClock_PrinterName, AppSettingsHelper.GetSetting(config, $"{_UniqueIdentifier}-PrinterName", String.Empty, True), False)
        WriteSetting(MachineSpecificSettings.TimeClock_PrintingEnabled, AppSettingsHelper.GetSetting(config, $"{_UniqueIdentifier}-PrintingEnabled", "False", True), False)
        WriteSetting(MachineSpecificSettings.TimeClock_PrinterHasCutter, AppSettingsHelper.GetSetting(config, $"{_UniqueIdentifier}-PrinterHasCutter", "False", True), False)
        WriteSetting(MachineSpecificSettings.TimeClock_PrintMessages, AppSettingsHelper.GetSetting(config, $"{_UniqueIdentifier}-PrintMessages", "False", True), False)
        WriteSetting(MachineSpecificSettings.TimeClock_SeperateTicketPerChild, AppSettingsHelper.GetSetting(config, $"{_UniqueIdentifier}-SeperateTicketPerChild", "False", True), False)
        WriteSetting(MachineSpecificSettings.TimeClock_DuplicateTickets, AppSettingsHelper.GetSetting(config, $"{_UniqueIdentifier}-DuplicateTickets", "False", True), False)
        WriteSetting(MachineSpecificSettings.TimeClock_PaperWidth, AppSettingsHelper.GetSetting(config, $"{_UniqueIdentifier}-PaperWidth", "2.2", True), False)
        WriteSetting(MachineSpecificSettings.TimeClock_DoorComport, AppSettingsHelper.GetSetting(config, $"{_UniqueIdentifier}-DoorComport", "Off", True), False)
        WriteSetting(MachineSpecificSettings.TimeClock_DoorDelay, AppSettingsHelper.GetSetting(config, $"{_UniqueIdentifier}-DoorDelay", "0", True), False)
        WriteSetting(MachineSpecificSettings.TimeClock_DoorDuration, AppSettingsHelper.GetSetting(config, $"{_UniqueIdentifier}-DoorDuration", "0", True), False)
        WriteSetting(MachineSpecificSettings.TimeClock_DoorEDRequired, AppSettingsHelper.GetSetting(config, $"{_UniqueIdentifier}-DoorEDRequired", "False", True), False)
        ' Only this last write saves, storing the whole batch at once.
        WriteSetting(MachineSpecificSettings.TimeClock_DoorFDRequired, AppSettingsHelper.GetSetting(config, $"{_UniqueIdentifier}-DoorFDRequired", "False", False), True)
        ' After the values are copied, each prefixed config entry is set back to the same default
        ' used when reading it.
        AppSettingsHelper.SetSetting(config, $"{_UniqueIdentifier}-TabletName", String.Empty)
        AppSettingsHelper.SetSetting(config, $"{_UniqueIdentifier}-FingerReader", String.Empty)
        AppSettingsHelper.SetSetting(config, $"{_UniqueIdentifier}-PrinterName", String.Empty)
        AppSettingsHelper.SetSetting(config, $"{_UniqueIdentifier}-PrintingEnabled", "False")
        AppSettingsHelper.SetSetting(config, $"{_UniqueIdentifier}-PrinterHasCutter", "False")
        AppSettingsHelper.SetSetting(config, $"{_UniqueIdentifier}-PrintMessages", "False")
        AppSettingsHelper.SetSetting(config, $"{_UniqueIdentifier}-SeperateTicketPerChild", "False")
        AppSettingsHelper.SetSetting(config, $"{_UniqueIdentifier}-DuplicateTickets", "False")
        AppSettingsHelper.SetSetting(config, $"{_UniqueIdentifier}-PaperWidth", "2.2")
        AppSettingsHelper.SetSetting(config, $"{_UniqueIdentifier}-DoorComport", "Off")
        AppSettingsHelper.SetSetting(config, $"{_UniqueIdentifier}-DoorDelay", "0")
        AppSettingsHelper.SetSetting(config, $"{_UniqueIdentifier}-DoorDuration", "0")
        AppSettingsHelper.SetSetting(config, $"{_UniqueIdentifier}-DoorEDRequired", "False")
        AppSettingsHelper.SetSetting(config, $"{_UniqueIdentifier}-DoorFDRequired", "False")
    End Sub
    ''' <summary>
    ''' Copies the config values that carry no machine prefix into settings for the current
    ''' identifier, then sets those config entries back to their defaults.
    ''' </summary>
    Private Shared Sub LoadNonSpecificTCSettings(ByVal config As System.Configuration.Configuration)
        WriteSetting(MachineSpecificSettings.TimeClock_NumberOfTimeClocks, AppSettingsHelper.GetSetting(config, "TimeClockNumberOfTimeClocks", "0", False), False)
        WriteSetting(MachineSpecificSettings.TimeClock_SchoolID, AppSettingsHelper.GetSetting(config, "TimeClockSchoolID", "0", False), False)
        WriteSetting(MachineSpecificSettings.TimeClock_SchoolName, AppSettingsHelper.GetSetting(config, "TimeClockSchoolName", String.Empty, False), False)
        WriteSetting(MachineSpecificSettings.TimeClock_SchoolCityState, AppSettingsHelper.GetSetting(config, "TimeClockSchoolCityState", String.Empty, False), False)
        WriteSetting(MachineSpecificSettings.TimeClock_CheckinType, AppSettingsHelper.GetSetting(config, "TimeClockCheckinType", "0", False), False)
        WriteSetting(MachineSpecificSettings.TimeClock_AllowBypass, AppSettingsHelper.GetSetting(config, "TimeClockAllowBypass", "False", False), False)
        WriteSetting(MachineSpecificSettings.TimeClock_AutoStart, AppSettingsHelper.GetSetting(config, "TimeClockAutoStart", "False", False), False)
        WriteSetting(MachineSpecificSettings.TimeClock_ScreenTimeout, AppSettingsHelper.GetSetting(config, "TimeClockScreenTimeout", "0", False), False)
        WriteSetting(MachineSpecificSettings.TimeClock_RequireSignature, AppSettingsHelper.GetSetting(config, "TimeClockRequireSignature", "False", False), False)
        ' This config key has no "TimeClock" prefix, unlike most in this list.
        WriteSetting(MachineSpecificSettings.TimeClock_SelectedLanguages, AppSettingsHelper.GetSetting(config, "SelectedLanguages", "Eng", False), False)
        WriteSetting(MachineSpecificSettings.TimeClock_FamilyAccounting, AppSettingsHelper.GetSetting(config, "TimeClockFamilyAccounting", "0", False), False)
        WriteSetting(MachineSpecificSettings.TimeClock_FamilySchedule, AppSettingsHelper.GetSetting(config, "TimeClockFamilySchedule", "True", False), False)
        WriteSetting(MachineSpecificSettings.TimeClock_FamilyImmunizations, AppSettingsHelper.GetSetting(config, "TimeClockFamilyImmunizations", "True", False), False)
        WriteSetting(MachineSpecificSettings.TimeClock_FamilyMessages, AppSettingsHelper.GetSetting(config, "TimeClockFamilyMessages", "True", False), False)
        WriteSetting(MachineSpecificSettings.TimeClock_FamilyAutoCheckin, AppSettingsHelper.GetSetting(config, "TimeClockFamilyAutoCheckin", "False", False), False)
        WriteSetting(MachineSpecificSettings.TimeClock_EmployeeTimeCard, AppSettingsHelper.GetSetting(config, "TimeClockEmployeeTimeCard", "True", False), False)
        WriteSetting(MachineSpecificSettings.TimeClock_EmployeeSchedule, AppSettingsHelper.GetSetting(config, "TimeClockEmployeeSchedule", "True", False), False)
        WriteSetting(MachineSpecificSettings.TimeClock_EmployeeImmunizations, AppSettingsHelper.GetSetting(config, "TimeClockEmployeeImmunizations", "True", False), False)
        WriteSetting(MachineSpecificSettings.TimeClock_EmployeeMessages, AppSettingsHelper.GetSetting(config, "TimeClockEmployeeMessages", "True", False), False)
        '
        WriteSetting(MachineSpecificSettings.TimeClock_LoggingEnabled, AppSettingsHelper.GetSetting(config, "LoggingEnabled", "False", False), False)
        ' The fallback date is turned into text by ToString, so its exact form follows the current
        ' culture; this last write saves the batch.
        WriteSetting(MachineSpecificSettings.TimeClock_LoggingEnabledDate, AppSettingsHelper.GetSetting(config, "LoggingEnabledDate", #1/1/1900#.ToString, False), True)
        '
        AppSettingsHelper.SetSetting(config, "TimeClockNumberOfTimeClocks", "0")
        AppSettingsHelper.SetSetting(config, "TimeClockSchoolID", "0")
        AppSettingsHelper.SetSetting(config, "TimeClockSchoolName", String.Empty)
        AppSettingsHelper.SetSetting(config, "TimeClockSchoolCityState", String.Empty)
        AppSettingsHelper.SetSetting(config, "TimeClockCheckinType", "0")
        AppSettingsHelper.SetSetting(config, "TimeClockAllowBypass", "False")
        AppSettingsHelper.SetSetting(config, "TimeClockAutoStart", "False")
        AppSettingsHelper.SetSetting(config, "TimeClockScreenTimeout", "0")
        AppSettingsHelper.SetSetting(config, "TimeClockRequireSignature", "False")
        AppSettingsHelper.SetSetting(config, "SelectedLanguages", "Eng")
        ' These two entries are cleared even though neither is copied into a setting above.
        AppSettingsHelper.SetSetting(config, "AvailLanguages", String.Empty)
        AppSettingsHelper.SetSetting(config, "CurrentLanguage", String.Empty)
        AppSettingsHelper.SetSetting(config, "TimeClockFamilyAccounting", "0")
        AppSettingsHelper.SetSetting(config, "TimeClockFamilySchedule", "True")
        AppSettingsHelper.SetSetting(config, "TimeClockFamilyImmunizations", "True")
        AppSettingsHelper.SetSetting(config, "TimeClockFamilyMessages", "True")
        AppSettingsHelper.SetSetting(config, "TimeClockFamilyAutoCheckin", "False")
        AppSettingsHelper.SetSetting(config, "TimeClockEmployeeTimeCard", "True")
        AppSettingsHelper.SetSetting(config, "TimeClockEmployeeSchedule", "True")
        AppSettingsHelper.SetSetting(config, "TimeClockEmployeeImmunizations", "True")
        AppSettingsHelper.SetSetting(config, "TimeClockEmployeeMessages", "True")
        AppSettingsHelper.SetSetting(config, "LoggingEnabled", "False")
        AppSettingsHelper.SetSetting(config, "LoggingEnabledDate", #1/1/1900#.ToString)
    End Sub
    '
    Public Overrides Property PrimaryKey() As Int32
        Get
            ' The base class's key is the row id, so both properties read and write the same
            ' field.
            Return MachineSettingId
        End Get
        Set(ByVal value As Int32)
            MachineSettingId = value
        End Set
    End Property
    ''' <summary>
    ''' Database id of the row; it is 0 until InternalInsert stores the id the insert returns.
    ''' </summary>
    Public Property MachineSettingId() As Int32
        Get
            Return _machineSettingId
        End Get
        Set(ByVal value As Int32)
            If (Not (value.Equals(_machineSettingId))) Then
                _machineSettingId = value
                NotifyPropertyChanged("MachineSettingId")
                ' Any change of id, including the one made by InternalInsert, calls
                ' SetNewFlag(False).
                SetNewFlag(False)
            End If
        End Set
    End Property
    Public Property MachineName() As String
        Get
            Return _machineName
        End Get
        Set(ByVal value As String)
            ' Nothing is rejected, and the stored name is trimmed before the change check, so "pc1
            ' " after "pc1" raises no change notification.
            If (value Is Nothing) Then
                Throw New ArgumentNullException
            End If
            value = value.Trim
            If (Not (value.Equals(_machineName))) Then
                _machineName = value
                NotifyPropertyChanged("MachineName")
            End If
        End Set
    End Property
    Public Property SettingKey() As String
        Get
            Return _settingKey
        End Get
        Set(ByVal value As String)
            ' Unlike the other text properties, the key is stored as given, with no trimming.
            If (Not (value.Equals(_settingKey))) Then
                _settingKey = value
                NotifyPropertyChanged("SettingKey")
            End If
        End Set
    End Property
    Public Property SettingValue() As String
        Get
            Return _settingValue
        End Get
        Set(ByVal value As String)
            ' Nothing is rejected, and the value is trimmed before comparing, so only a real
            ' change to the trimmed text raises a change notification.
            If (value Is Nothing) Then
                Throw New ArgumentNullException
            End If
            value = value.Trim
            If (Not (value.Equals(_settingValue))) Then
                _settingValue = value
                NotifyPropertyChanged("SettingValue")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Deletes the row by id and treats zero affected rows as a concurrency conflict, e.g. when the
    ''' row was already deleted elsewhere.
    ''' </summary>
    Protected Overrides Sub InternalDelete(ByVal existingTransaction As SqlClient.SqlTransaction)
        Using db As SqlDataAccessLayer = New SqlDataAccessLayer()
            db.CreateConnection(DatabaseHelper.GetConnectionString, existingTransaction)
            db.Query = "G_MachineSpecificSetting_Delete"
            db.AddParameter("@MachineSettingID", MachineSettingId)
            db.BeginTransaction()
            If (db.ExecuteNonQuery = 0) Then
                Throw New DBConcurrencyException
            End If
            db.CommitTransaction()
        End Using
    End Sub
    ''' <summary>
    ''' Inserts the row and takes the new id from the scalar the stored procedure returns.
    ''' </summary>
    Protected Overrides Sub InternalInsert(ByVal existingTransaction As SqlClient.SqlTransaction)
        Using db As SqlDataAccessLayer = New SqlDataAccessLayer()
            db.CreateConnection(DatabaseHelper.GetConnectionString, existingTransaction)
            db.Query = "G_MachineSpecificSetting_Insert"
            db.AddParameter("@MachineName", MachineName)
            db.AddParameter("@SettingKey", SettingKey)
            db.AddParameter("@SettingValue", SettingValue)
            db.BeginTransaction()
            ' Assigning through the property raises the change notification and calls
            ' SetNewFlag(False) for the new id.
            MachineSettingId = db.ExecuteScalarInt
            db.CommitTransaction()
        End Using
    End Sub
    ''' <summary>
    ''' Fills the fields from the row with the current id; with no match, or more than one, the
    ''' fields are left unchanged.
    ''' </summary>
    Protected Overrides Sub InternalRead()
        Using db As SqlDataAccessLayer = New SqlDataAccessLayer()
            db.CreateConnection(DatabaseHelper.GetConnectionString)
            db.Query = "G_MachineSpecificSetting_Read"
            db.AddParameter("@MachineSettingID", MachineSettingId)
            Using dt As DataTable = db.ExecuteDataTable
                If ((Not (dt Is Nothing)) AndAlso (dt.Rows.Count = 1)) Then
                    ' Assigned through the properties, so name and value are trimmed and change
                    ' notifications are raised.
                    MachineName = DirectCast(dt.Rows(0)("MachineName"), String)
                    SettingKey = DirectCast(dt.Rows(0)("SettingKey"), String)
                    SettingValue = DirectCast(dt.Rows(0)("SettingValue"), String)
                End If
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Optimistic update: the original name, key and value from LoadedData go with the new values,
    ''' and zero affected rows means the row changed or vanished since it was loaded.
    ''' </summary>
    Protected Overrides Sub InternalUpdate(ByVal existingTransaction As SqlClient.SqlTransaction)
        ' LoadedData is cast to this type to read the values the row had when loaded.
        Dim o As MachineSpecificSetting = DirectCast(LoadedData, MachineSpecificSetting)
        Using db As SqlDataAccessLayer = New SqlDataAccessLayer()
            db.CreateConnection(DatabaseHelper.GetConnectionString, existingTransaction)
            db.Query = "G_MachineSpecificSetting_Update"
            db.AddParameter("@MachineSettingId", MachineSettingId)
            db.AddParameter("@MachineName", MachineName)
            db.AddParameter("@SettingKey", SettingKey)
            db.AddParameter("@SettingValue", SettingValue)
            db.AddParameter("@originalMachineName", o.MachineName)
            db.AddParameter("@originalSettingKey", o.SettingKey)
            db.AddParameter("@originalSettingValue", o.SettingValue)
            db.BeginTransaction()
            If (db.ExecuteNonQuery = 0) Then
                Throw New DBConcurrencyException
            End If
            db.CommitTransaction()
        End Using
    End Sub
    Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)

    End Sub

    ''' <summary>
    ''' Value equality used by collection lookups such as the IndexOf call in WriteSetting; two rows
    ''' match only when id, name, key and value all match.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If (obj Is Nothing) Then
            Return False
        End If
        ' All four fields are compared, including the value, so the same setting with an edited
        ' value is not equal. Any other type is not equal.
        If (TypeOf obj Is MachineSpecificSetting) Then
            Dim ms As MachineSpecificSetting = DirectCast(obj, MachineSpecificSetting)
            Return ((Me.MachineSettingId = ms.MachineSettingId) _
                AndAlso (Me.MachineName = ms.MachineName) _
                AndAlso (Me.SettingKey = ms.SettingKey) _
                AndAlso (Me.SettingValue = ms.SettingValue))
        Else
            Return False
        End If
    End Function

End Class
End Namespace
