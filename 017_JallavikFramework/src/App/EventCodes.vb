' Used by ADR's main window for backup, restore, export and import
' of the data. Each code is the ID of an event that BaseApp.EventMan.Generate looks up in the program's event table
' (the local data set); an ID the table doesn't hold generates no event and Generate returns False.
Namespace Jallavik.Framework.App

    Public Enum EventCodes As Integer
        BackupDB_Info = 1001
        BackupDB_Warning
        frmChildBackupDB_Warning
        RestoreDB_Info
        frmChildData_Export_OK
        frmChildData_Export_Warning
        frmChildData_Export_NothingAlreadyExported_Warning
        frmImpRannu_Where
        frmImpRannu_Override
        frmImpRannu_Cancel
        frmImpRannu_Warning
        frmImpRannu_OK
        Hidden_CongratulationsAboutConfiguration_Info
    End Enum

End Namespace
