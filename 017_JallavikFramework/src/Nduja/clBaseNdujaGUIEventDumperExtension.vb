' Adds license and activation details from the application's TasteSpicy object to event dumps in
' two forms: a text section appended to a StringBuilder, and keyed entries added to a dictionary.
' The constructor captures that object once. Order then reports 90 when the object exists.
' WriteHandler and GetHandler return delegates to the private Write and Get methods only while
' Order is positive, and otherwise fall back to the base handlers. Both methods read the same
' values through GetLicenseValue: first the product and demo fields, then the active license row
' and its fields. Each method turns any exception into a False result and records the error in the
' target.
Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.Security
Imports System.Text
Imports Jallavik.Framework.Core.Time

Namespace Jallavik.Framework.Nduja
    Public Class clBaseNdujaGUIEventDumperExtension
        Inherits Framework.Core.Log.EventDumper.absEventDumperExtensionBase

        ''' <summary>
        ''' Set once in the constructor and Nothing when the application has no TasteSpicy object,
        ''' in which case both dump methods add nothing.
        ''' </summary>
        Private cSpicyGUI As ISpicyGUI

#Region "Constructor"

        Public Sub New(ByVal cParentNEW As Framework.Core.Log.EventDumper.clEventDumper)
            MyBase.New(cParentNEW)

            ' The object is read only at construction, so a TasteSpicy object assigned to the
            ' application later is not seen by this instance.
            If (App.BaseApp.Current.TasteSpicy IsNot Nothing) Then
                cSpicyGUI = App.BaseApp.Current.TasteSpicy
            Else
                cSpicyGUI = Nothing
            End If
        End Sub

#End Region

#Region "Public Overrides"

        ''' <summary>
        ''' 90 is reported only when a GUI object was captured; otherwise the base value applies,
        ''' and through the Order &gt; 0 tests below it also decides whether this class's own
        ''' handlers are used.
        ''' </summary>
        Public Overrides ReadOnly Property Order As Integer
            Get
                If (cSpicyGUI IsNot Nothing) Then
                    Return 90
                Else
                    Return MyBase.Order
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property WriteHandler As Framework.Core.Log.EventDumper.EventDumperWriteHandler
            Get
                ' With a GUI object, Order is 90, so each read returns a new delegate to
                ' EventDumper_Write; if the base Order is zero or less, the base handler is
                ' returned instead.
                If (Order > 0) Then
                    Return New Framework.Core.Log.EventDumper.EventDumperWriteHandler(AddressOf EventDumper_Write)
                Else
                    Return MyBase.WriteHandler
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property GetHandler As Framework.Core.Log.EventDumper.EventDumperGetHandler
            Get
                If (Order > 0) Then
                    Return New Framework.Core.Log.EventDumper.EventDumperGetHandler(AddressOf EventDumper_Get)
                Else
                    Return MyBase.GetHandler
                End If
            End Get
        End Property

#End Region

#Region "Private"

        ''' <summary>
        ''' The section title carries the activation step text, and most fields pass "&lt;null&gt;"
        ''' as the second GetLicenseValue argument, converting the result to text with CStr.
        ''' </summary>
        Private Function EventDumper_Write(ByRef sbTarget As StringBuilder) As Boolean
            Dim bReturn As Boolean = True

            Try
                If (cSpicyGUI IsNot Nothing) Then
                    Parent.AppendDumpTitle(sbTarget, "NDJ Activation " & cSpicyGUI.GetLicenseValue(Of String)(enNdujaValueType.ACTIVATION_STEP, String.Empty), "clBaseNdujaGUIEventDumperExtension")
                    Parent.AppendDumpData(sbTarget, "Product Code", CStr(cSpicyGUI.GetLicenseValue(Of Object)(enNdujaValueType.PRODUCT_KEY, "<null>")))
                    ' Nothing as a DateTime default is DateTime.MinValue in Visual Basic, and
                    ' ToString formats the date with the current culture.
                    Parent.AppendDumpData(sbTarget, "Product Build Date", cSpicyGUI.GetLicenseValue(Of System.DateTime)(enNdujaValueType.PRODUCT_BUILD_DATE, Nothing).ToString())
                    Parent.AppendDumpData(sbTarget, "Demo Start Date", CStr(cSpicyGUI.GetLicenseValue(Of Object)(enNdujaValueType.DEMO_START, "<null>")))
                    Parent.AppendDumpData(sbTarget, "Demo End Date", CStr(cSpicyGUI.GetLicenseValue(Of Object)(enNdujaValueType.DEMO_LIMIT, "<null>")))

                    ' The active license row is fetched once and passed as the third argument for
                    ' every license field; when it is Nothing, a single "License" line reading
                    ' "<nothing>" is written instead.
                    Dim dActiveLicenseRow As System.Data.DataRow = cSpicyGUI.GetLicenseValue(Of System.Data.DataRow)(enNdujaValueType.LICENSE, Nothing)

                    If (dActiveLicenseRow IsNot Nothing) Then
                        Parent.AppendDumpData(sbTarget, "License Key", cSpicyGUI.GetLicenseValue(Of String)(enNdujaValueType.LICENSE_KEY, "<null>", dActiveLicenseRow))
                        Parent.AppendDumpData(sbTarget, "License Started At", CStr(cSpicyGUI.GetLicenseValue(Of Object)(enNdujaValueType.LICENSE_STARTED_AT, "<null>", dActiveLicenseRow)))
                        Parent.AppendDumpData(sbTarget, "License Validity Days", CStr(cSpicyGUI.GetLicenseValue(Of Object)(enNdujaValueType.LICENSE_VALIDITY_DAYS, "<null>", dActiveLicenseRow)))
                        Parent.AppendDumpData(sbTarget, "License Pending Days", CStr(cSpicyGUI.GetLicenseValue(Of Object)(enNdujaValueType.LICENSE_PENDING_DAYS, "<null>", dActiveLicenseRow)))
                        Parent.AppendDumpData(sbTarget, "License Expired At", CStr(cSpicyGUI.GetLicenseValue(Of Object)(enNdujaValueType.LICENSE_EXPIRED_AT, "<null>", dActiveLicenseRow)))
                    Else
                        Parent.AppendDumpData(sbTarget, "License", "<nothing>")
                    End If
                End If
            Catch ex As Exception
                ' An exception skips the remaining lines and is appended to the dump, while the
                ' lines already written stay in sbTarget.
                bReturn = False
                Parent.AppendDumpException(sbTarget, ex, "Nduja Dumper Extension Exception")
            End Try

            Return bReturn
        End Function

        ''' <summary>
        ''' Fills dicTarget with keys prefixed "Nduja.", storing dates as Unix timestamps from
        ''' TimeUtils and day counts as Integer, so the values are typed rather than text.
        ''' Dictionary.Add throws on an existing key, so filling the same dictionary twice ends in
        ''' the Catch branch.
        ''' </summary>
        Private Function EventDumper_Get(ByRef dicTarget As System.Collections.Generic.Dictionary(Of String, Object)) As Boolean
            Dim bReturn As Boolean = True

            Try
                If (cSpicyGUI IsNot Nothing) Then
                    dicTarget.Add("Nduja.ProductCode", cSpicyGUI.GetLicenseValue(Of String)(enNdujaValueType.PRODUCT_KEY, "<null>"))
                    ' The Nothing default here is DateTime.MinValue, and that is the value handed
                    ' to the timestamp conversion.
                    dicTarget.Add("Nduja.ProductBuildDate", TimeUtils.FromDateTimeToUTCUnixTimeStamp(cSpicyGUI.GetLicenseValue(Of System.DateTime)(enNdujaValueType.PRODUCT_BUILD_DATE, Nothing)))
                    dicTarget.Add("Nduja.DemoStartDate", TimeUtils.FromDateTimeToUTCUnixTimeStamp(cSpicyGUI.GetLicenseValue(Of System.DateTime)(enNdujaValueType.DEMO_START, Nothing)))
                    dicTarget.Add("Nduja.DemoEndDate", TimeUtils.FromDateTimeToUTCUnixTimeStamp(cSpicyGUI.GetLicenseValue(Of System.DateTime)(enNdujaValueType.DEMO_LIMIT, Nothing)))

                    Dim dActiveLicenseRow As System.Data.DataRow = cSpicyGUI.GetLicenseValue(Of System.Data.DataRow)(enNdujaValueType.LICENSE, Nothing)

                    If (dActiveLicenseRow IsNot Nothing) Then
                        dicTarget.Add("Nduja.License.Key", cSpicyGUI.GetLicenseValue(Of String)(enNdujaValueType.LICENSE_KEY, "<null>", dActiveLicenseRow))
                        dicTarget.Add("Nduja.License.Started_At", TimeUtils.FromDateTimeToUTCUnixTimeStamp(cSpicyGUI.GetLicenseValue(Of System.DateTime)(enNdujaValueType.LICENSE_STARTED_AT, Nothing, dActiveLicenseRow)))
                        ' Nothing as an Integer default is 0.
                        dicTarget.Add("Nduja.License.Validity_Days", cSpicyGUI.GetLicenseValue(Of Integer)(enNdujaValueType.LICENSE_VALIDITY_DAYS, Nothing, dActiveLicenseRow))
                        dicTarget.Add("Nduja.License.Pending_Days", cSpicyGUI.GetLicenseValue(Of Integer)(enNdujaValueType.LICENSE_PENDING_DAYS, Nothing, dActiveLicenseRow))
                        dicTarget.Add("Nduja.License.Expired_At", TimeUtils.FromDateTimeToUTCUnixTimeStamp(cSpicyGUI.GetLicenseValue(Of System.DateTime)(enNdujaValueType.LICENSE_EXPIRED_AT, Nothing, dActiveLicenseRow)))
                    Else
                        dicTarget.Add("Nduja.License", "<nothing>")
                    End If
                End If
            Catch ex As Exception
                bReturn = False
                ' Entries added before the failure remain in the dictionary alongside the
                ' exception text.
                dicTarget.Add("Nduja.Exception", ex.ToString())
            End Try

            Return bReturn
        End Function

#End Region

    End Class
End Namespace
