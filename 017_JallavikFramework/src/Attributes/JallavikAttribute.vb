' Keeps a shared map from JallavikAttribute instances to types, built lazily by scanning DLL
' assemblies with reflection. The first read through TypeForAttribute goes to InternalDictionary,
' which scans the application's startup folder. For each DLL, the scan calls AddAttributesFromFile
' and then priAddAttributesFromASM, which reads the JallavikAttribute-derived attributes declared
' on each type. Each instance also carries an InOverride flag that is fixed at construction.
#Region " Imports "
Imports System.IO
#End Region
Namespace Jallavik.Framework.Attributes
''' <summary>
''' Class attribuite base f22
''' </summary>
''' <remarks></remarks>
Public MustInherit Class JallavikAttribute
    Inherits Attribute


#Region " Dictionary "
    ''' <summary>
    ''' <keypair, typeof(dev oggetto T)>
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared dicInternalDictionary As Dictionary(Of JallavikAttribute, Type)
    ''' <summary>
    ''' Returns Nothing for a Nothing key without touching the dictionary, and Nothing for a key
    ''' that is not in the map. Keys compare through Attribute.Equals, which compares field values,
    ''' so a new instance with the same field values finds an existing entry.
    ''' </summary>
    Public Shared ReadOnly Property TypeForAttribute(cAttribuiteKey As JallavikAttribute) As Type
        Get
            Dim typFound As Type = Nothing
            ' Reading InternalDictionary here starts the folder scan on the first lookup.
            If (cAttribuiteKey IsNot Nothing) AndAlso (Not InternalDictionary.TryGetValue(cAttribuiteKey, typFound)) Then
                typFound = Nothing
            End If
            Return typFound
        End Get
    End Property
    ''' <summary>
    ''' Carica eventuali attributi custom trovati nell'assembly
    ''' </summary>
    ''' <returns>Numero di attribute caricati</returns>
    ''' <remarks></remarks>
    Public Shared Function AddAttributesFromFile(sAsmFile As String, boThrowExceptionIfError As Boolean) As Integer
        Dim intAddedAttributes As Integer = 0
        Try
            ' An exception filter lets errors escape only when boThrowExceptionIfError is True.
            ' Otherwise the error is swallowed and 0 is returned for that file.
            intAddedAttributes = priAddAttributesFromASM(Reflection.Assembly.LoadFile(sAsmFile))
        Catch ex As Exception When Not boThrowExceptionIfError
        End Try
        Return intAddedAttributes
    End Function
    Private Shared Function priInitInternalDictionaryFromPath(sFullPath As String) As Integer
        Dim intAddedAttributes As Integer = 0
        ' A Nothing or empty path falls back to the WinForms startup folder. Only *.dll files at
        ' the top level of that folder are taken.
        Dim sFilesInFullPath As String() = Directory.GetFiles(If(String.IsNullOrEmpty(sFullPath), Windows.Forms.Application.StartupPath, sFullPath), "*.dll")
        If (sFilesInFullPath IsNot Nothing) AndAlso (sFilesInFullPath.Length > 0) Then
            ' The map is created only when at least one DLL is found, and each scan replaces the
            ' previous map.
            dicInternalDictionary = New Dictionary(Of JallavikAttribute, Type)(10)
            For Each sFile As String In sFilesInFullPath
                ' Passing False means a DLL that fails to load or reflect is skipped and the scan
                ' goes on with the next file.
                intAddedAttributes += AddAttributesFromFile(sFile, False)
            Next
        End If
        Return intAddedAttributes
    End Function
    Private Shared Function priAddAttributesFromASM(asm As Reflection.Assembly) As Integer
        Dim intAddedAttributes As Integer = 0
        ' GetTypes can throw when some types cannot load, and the caller's flag decides whether
        ' that error surfaces.
        Dim typAsmTypes As Type() = asm.GetTypes
        If (typAsmTypes IsNot Nothing) AndAlso (typAsmTypes.Length > 0) Then
            For Each typAsmType As Type In typAsmTypes
                ' With inherit set to False, only attributes declared directly on the type are
                ' read. Subclasses of JallavikAttribute still match the attribute type filter.
                Dim objBaseAttr As JallavikAttribute() = DirectCast(Attribute.GetCustomAttributes(typAsmType, GetType(JallavikAttribute), False), JallavikAttribute())
                If (objBaseAttr IsNot Nothing) AndAlso (objBaseAttr.Length > 0) Then
                    For Each baAttr As JallavikAttribute In objBaseAttr
                    Next
                End If
            Next
        End If
        Return intAddedAttributes
    End Function
#End Region


#Region " Internal Dictionary "
    Private Shared ReadOnly Property InternalDictionary As Dictionary(Of JallavikAttribute, Type)
        Get
            ' The first read of the map triggers a scan of the startup folder.
            If (dicInternalDictionary Is Nothing) Then
                priInitInternalDictionaryFromPath(String.Empty)
            End If
            Return dicInternalDictionary
        End Get
    End Property
#End Region


#Region " Properties "
    ''' <summary>
    ''' True if this components blocked the closure of the app.
    ''' </summary>
    ''' <remarks></remarks>
    Private boInOverride As Boolean
    ''' <summary>
    ''' True if this components blocked the closure of the app.
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property InOverride As Boolean
        Get
            Return boInOverride
        End Get
    End Property
#End Region


#Region " Constructor "
    ''' <summary>
    ''' Creates a new instance.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
        boInOverride = False
    End Sub
    ''' <summary>
    ''' Creates a new instance.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(boInOverrideNEW As Boolean)
        ' MyClass.New always runs this class's parameterless constructor, even when a derived
        ' class calls in. The flag is set afterwards so it overwrites the False set there.
        MyClass.New()
        boInOverride = boInOverrideNEW

    End Sub
#End Region


End Class
End Namespace
