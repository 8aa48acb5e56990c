Imports System.Configuration

''' <summary>
''' Classe per le proprietà che risiedono su Registry di Windows e non su file XML
''' </summary>
Public Class clRegistrySettingsProvider
    Inherits SettingsProvider

    Private sApplicationName As String

    ''' <summary>
    ''' Restituisce il valore attuale per ApplicationName
    ''' </summary>
    ''' <returns>My.Application.Info.ProductName</returns>
    Public Overrides Property ApplicationName() As String
        Get
            ' An empty or Nothing value falls back to ProductName, so assigning an empty
            ' string restores the default.
            If String.IsNullOrEmpty(sApplicationName) Then
                sApplicationName = My.Application.Info.ProductName
            End If

            Return sApplicationName
        End Get
        Set(ByVal value As String)
            sApplicationName = value
        End Set
    End Property

    ''' <summary>
    ''' Restituisce il nome del provider
    ''' </summary>
    ''' <returns>clRegistrySettingsProvider</returns>
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Initialize passes this fixed name to the base, ignoring the name given in
            ' configuration.
            Return "clRegistrySettingsProvider"
        End Get
    End Property

    ''' <summary>
    ''' Inizializza il provider impostando il nome
    ''' </summary>
    ''' <param name="name">clRegistrySettingsProvider</param>
    ''' <param name="config">Configuration values</param>
    Public Overrides Sub Initialize(ByVal name As String, ByVal config As System.Collections.Specialized.NameValueCollection)
        'chiama il metodo base
        MyBase.Initialize(Me.Name, config)
    End Sub

    ''' <summary>
    ''' Ottiene un insieme di impostazioni dal registry
    ''' </summary>
    ''' <param name="context">System context info</param>
    ''' <param name="collection">Collection of setting to be retrieved</param>
    ''' <returns>Propery, name, and value</returns>
    Public Overrides Function GetPropertyValues(ByVal context As SettingsContext, ByVal collection As SettingsPropertyCollection) As SettingsPropertyValueCollection
        'creates the registry subfolder using the given application name
        Dim sSubFolderPath As String = "HKEY_CURRENT_USER\Software\" & My.Application.Info.CompanyName & "\" & Me.ApplicationName
        ' Settings live under HKCU\Software\<CompanyName>\<ApplicationName> PRO.
        ' SetPropertyValues builds the same path, so both places must change together.
        sSubFolderPath = sSubFolderPath & " PRO"

        'loops through properties to retrieve from reg
        Dim spcHolder As New SettingsPropertyValueCollection()

        For Each spProperty As SettingsProperty In collection
            'builds new PropertyValue 
            Dim spvBuilder As New SettingsPropertyValue(spProperty)
            Dim sPropValue As String = String.Empty
            spvBuilder.IsDirty = False

            'try read the key from the registry
            'if that returns null, try to use the default if specified, 
            'otherwise return empty string
            Dim oPropValue As Object = My.Computer.Registry.GetValue(sSubFolderPath, spProperty.Name, spProperty.DefaultValue)
            ' Registry.GetValue returns the default only when the value is missing from an
            ' existing key. When the key itself is missing it returns Nothing, so the default
            ' is taken here instead.
            If (oPropValue Is Nothing) Then
                oPropValue = spProperty.DefaultValue
            End If
            If (oPropValue IsNot Nothing) Then
                sPropValue = oPropValue.ToString
            End If

            ' Serialized and property values get the same string, so every setting is read
            ' back as text.
            spvBuilder.SerializedValue = sPropValue
            spvBuilder.PropertyValue = sPropValue

            spcHolder.Add(spvBuilder)
        Next

        Return spcHolder
    End Function

    ''' <summary>
    ''' Imposta un insieme di parametri nella collection
    ''' </summary>
    ''' <param name="context">System info</param>
    ''' <param name="collection">Collection of setting to be saved</param>
    Public Overrides Sub SetPropertyValues(ByVal context As SettingsContext, ByVal collection As SettingsPropertyValueCollection)
        'crea la sottochiave di registry
        Dim sSubFolderPath As String = "HKEY_CURRENT_USER\Software\" & My.Application.Info.CompanyName & "\" & Me.ApplicationName
        sSubFolderPath = sSubFolderPath & " PRO"
        Dim sValue As String = String.Empty

        'salva le proprietà nella collection
        For Each spvPair As SettingsPropertyValue In collection
            ' Only changed settings are written, and the others keep their registry values.
            ' SetValue creates the key when it is missing.
            If (spvPair.IsDirty) Then
                sValue = spvPair.SerializedValue.ToString
                My.Computer.Registry.SetValue(sSubFolderPath, spvPair.Name, sValue)
            End If
        Next
    End Sub

    Public Sub New()
        'crea la proprietà
        sApplicationName = My.Application.Info.ProductName
    End Sub
End Class
