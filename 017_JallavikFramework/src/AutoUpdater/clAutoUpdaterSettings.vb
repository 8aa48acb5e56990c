' Keeps auto-updater settings in a string-keyed dictionary and stores them as one JSON string in a
' registry value under BaseApp.RegistryKeyName. The value's name is the type name passed to the
' constructor. The constructor allocates the dictionary, records that name and loads at once. The
' typed properties read and write dictionary entries, and SaveToRegistry writes them back together
' with a separate SetupName value. When nothing is stored or loading throws, SetDefaultValues
' rebuilds the dictionary with each property's default.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Time
Imports Jallavik.Framework.Data
Imports Microsoft.Win32

Namespace Jallavik.Framework.AutoUpdater
    Public Class clAutoUpdaterSettings

#Region " Private Members "
        ''' <summary>
        ''' Holds each setting under its property's name; LoadFromRegistry and SetDefaultValues
        ''' replace the whole instance rather than clearing it.
        ''' </summary>
        Private dicProperties As IDictionary(Of String, Object)
        ''' <summary>
        ''' Registry value name the JSON lives under, taken from the constructor argument.
        ''' </summary>
        Private sKeyName As String
#End Region

#Region " Instance properties "
        Public Property UpdatePatchFile As String
            Get
                Dim sValue As String = String.Empty
                ' TryGetValue sets its output to Nothing when the key is missing, so this branch
                ' puts the empty default back; the other getters repeat the pattern with their own
                ' defaults.
                If dicProperties IsNot Nothing AndAlso Not dicProperties.TryGetValue("UpdatePatchFile", sValue) Then
                    sValue = String.Empty
                End If
                Return sValue
            End Get
            Set(ByVal value As String)
                ' Every setter adds the key on first write and overwrites it afterwards, storing
                ' the value as given.
                If Not dicProperties.ContainsKey("UpdatePatchFile") Then
                    dicProperties.Add("UpdatePatchFile", value)
                Else
                    dicProperties("UpdatePatchFile") = value
                End If
            End Set
        End Property

        Public Property UpdateProductCode As String
            Get
                Dim sProductCode As String = String.Empty
                If Not dicProperties.TryGetValue("UpdateProductCode", sProductCode) Then
                    sProductCode = String.Empty
                End If
                Return sProductCode
            End Get
            Set(ByVal value As String)
                If Not dicProperties.ContainsKey("UpdateProductCode") Then
                    dicProperties.Add("UpdateProductCode", value)
                Else
                    dicProperties("UpdateProductCode") = value
                End If
            End Set
        End Property

        Public Property UpdatePublicName As String
            Get
                Dim sPublicName As String = String.Empty
                If Not dicProperties.TryGetValue("UpdatePublicName", sPublicName) Then
                    sPublicName = String.Empty
                End If
                Return sPublicName
            End Get
            Set(ByVal value As String)
                If Not dicProperties.ContainsKey("UpdatePublicName") Then
                    dicProperties.Add("UpdatePublicName", value)
                Else
                    dicProperties("UpdatePublicName") = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Held in the dictionary as a Long timestamp from TimeUtils, not a DateTime, so the JSON
        ''' carries a number. A missing key reads as Date.MinValue, and a stored value that is not
        ''' numeric is converted as timestamp 0.
        ''' </summary>
        Public Property UpdateProductCodeReleaseDate As DateTime
            Get
                Dim dtValue As DateTime = Date.MinValue
                Dim iValue As Object = Nothing
                If dicProperties.TryGetValue("UpdateProductCodeReleaseDate", iValue) Then
                    dtValue = TimeUtils.FromUTCUnixTimeStampToUTCDateTime(If(IsNumeric(iValue), CLng(iValue), 0L))
                End If
                Return dtValue
            End Get
            Set(ByVal value As DateTime)
                Dim iValue As Long = TimeUtils.FromDateTimeToUTCUnixTimeStamp(value)
                If Not dicProperties.ContainsKey("UpdateProductCodeReleaseDate") Then
                    dicProperties.Add("UpdateProductCodeReleaseDate", iValue)
                Else
                    dicProperties("UpdateProductCodeReleaseDate") = iValue
                End If
            End Set
        End Property

        Public Property UpdateInstallState As String
            Get
                Dim sState As String = "Unknown"
                If Not dicProperties.TryGetValue("UpdateInstallState", sState) Then
                    sState = "Unknown"
                End If
                Return sState
            End Get
            Set(ByVal value As String)
                If Not dicProperties.ContainsKey("UpdateInstallState") Then
                    dicProperties.Add("UpdateInstallState", value)
                Else
                    dicProperties("UpdateInstallState") = value
                End If
            End Set
        End Property

        Public Property UpdateType As String
            Get
                Dim sType As String = "EXE"
                If Not dicProperties.TryGetValue("UpdateType", sType) Then
                    sType = "EXE"
                End If
                Return sType
            End Get
            Set(ByVal value As String)
                If Not dicProperties.ContainsKey("UpdateType") Then
                    dicProperties.Add("UpdateType", value)
                Else
                    dicProperties("UpdateType") = value
                End If
            End Set
        End Property
#End Region

#Region " Instance Members "
        Public Function LoadFromRegistry() As Boolean
            Dim bResult As Boolean = False

            Try
                ' Registry.GetValue returns Nothing when the key is absent and the given empty
                ' string when only the value is missing; both lead to SetDefaultValues.
                Dim oValue As Object = Registry.GetValue(BaseApp.RegistryKeyName, sKeyName, String.Empty)
                Dim sValue As String = String.Empty
                If oValue IsNot Nothing Then sValue = oValue.ToString()
                If Not String.IsNullOrEmpty(sValue) Then
                    ' The parsed JSON replaces the dictionary with no defaults merged in, so a
                    ' setting absent from the stored JSON reads as its getter's fallback.
                    dicProperties = TryCast(JSON.JSON.Instance.Parse(sValue), IDictionary(Of String, Object))
                Else
                    SetDefaultValues()
                End If
                ' True means the read completed, whether stored data was found or defaults were
                ' applied.
                bResult = True
            Catch ex As Exception
                ' A read or parse exception leaves the object on defaults and is logged rather
                ' than rethrown.
                SetDefaultValues()
                bResult = False
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return bResult
        End Function

        Public Function SaveToRegistry() As Boolean
            Dim bResult As Boolean = False

            Try
                Dim sValue As String = JSON.JSON.Instance.ToJSON(dicProperties)
                Registry.SetValue(BaseApp.RegistryKeyName, sKeyName, sValue)
                ' SetupName is a fixed value name, so every instance writes its public name to the
                ' same value whatever sKeyName is.
                Registry.SetValue(BaseApp.RegistryKeyName, "SetupName", UpdatePublicName)
                bResult = True
            Catch ex As Exception
                bResult = False
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return bResult
        End Function

        Public Sub SetDefaultValues()
            ' A new dictionary must exist before the setters below run, since each of them calls
            ' ContainsKey on it.
            dicProperties = New Dictionary(Of String, Object)(5)
            UpdatePatchFile = String.Empty
            UpdateProductCode = String.Empty
            UpdateProductCodeReleaseDate = New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
            UpdateInstallState = "Unknown"
            UpdateType = "EXE"
            UpdatePublicName = BaseApp.Current.PublicName
        End Sub
#End Region

#Region " Constructor "
        Public Sub New(ByVal sTypeName As String)
            dicProperties = New Dictionary(Of String, Object)(5)
            sKeyName = sTypeName
            ' The Boolean result is not checked here, because a failed load has already been
            ' logged and replaced by defaults.
            LoadFromRegistry()
        End Sub
#End Region

    End Class
End Namespace
