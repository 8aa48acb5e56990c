' Missing type of the first commit, written from its callers (010's frmRegistraAvviso compares the
' licence window's DisplaySeverity with it to show its notices in any case).
Namespace Jallavik.Framework.Nduja.Core.Enums

    ''' <summary>Display levels of the licence windows, on the scale of enGlobalLoggerSeverity.</summary>
    Public Enum enNdujaDisplaySeverity As Byte
        Low = Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.Info
        Medium = Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.Warning
        High = Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.Critical
    End Enum

End Namespace
