Imports System.IO
Imports System.Reflection
Imports Jallavik.DataObjects.Library.Interfaces

''' <summary>
''' Creates the data object of a table for a configuration (e.g. "cemfu.sqlclient", or "cemfu" for every provider of
''' that database). The data objects are the classes marked with DataObjectAttribute, their companions the
''' IDataObjectCompanion classes marked with DataObjectCompanionAttribute, found in the assemblies of the data
''' path and in those already loaded that use this library. The types found are kept in DataObjectCache, so the
''' assemblies are read once.
''' </summary>
Public Class DataObjectFactory

    Private sConfiguration As String
    Private sDataPath As String
    Private cEvents As New System.ComponentModel.EventHandlerList

    ''' <summary>
    ''' Handlers that the companions look up by name (e.g. "BeforeDeletefraBLOB"); Nothing for a name without one.
    ''' </summary>
    Public ReadOnly Property Events As System.ComponentModel.EventHandlerList
        Get
            Return cEvents
        End Get
    End Property

    ''' <summary>
    ''' The configuration whose data objects the factory creates.
    ''' </summary>
    Public ReadOnly Property Configuration As String
        Get
            Return sConfiguration
        End Get
    End Property

    ''' <summary>
    ''' The data object of the table (its Table set to it), with its companions; Nothing when the configuration has
    ''' none.
    ''' </summary>
    Public Function Create(sTable As String) As IDataObject
        Return Me.priCreate(sTable, True, False)
    End Function

    ''' <summary>
    ''' The data object of the table; Nothing when the configuration has none, or when it does not work on
    ''' TDataSet.
    ''' </summary>
    ''' <param name="boCompanions">False leaves the data object without companions (the companions use it so to
    ''' work on the data without running themselves again)</param>
    ''' <param name="boReloadTypes">True reads the assemblies again instead of the types kept in the cache</param>
    Public Function Create(Of TDataSet As DataSet)(sTable As String, Optional boCompanions As Boolean = True, Optional boReloadTypes As Boolean = False) As IDataObject(Of TDataSet)
        Return TryCast(Me.priCreate(sTable, boCompanions, boReloadTypes), IDataObject(Of TDataSet))
    End Function

    Private Function priCreate(sTable As String, boCompanions As Boolean, boReloadTypes As Boolean) As IDataObject
        If String.IsNullOrEmpty(sTable) Then Return Nothing
        If boReloadTypes OrElse DataObjectCache.ObjectsCache.IsEmpty Then Me.priLoadTypes()

        Dim dicObjects As Dictionary(Of String, Type) = DataObjectCache.ObjectsCache.GetCache
        Dim tObject As Type = Nothing

        If dicObjects Is Nothing OrElse Not dicObjects.TryGetValue(priKey(sConfiguration, sTable), tObject) Then Return Nothing

        Dim obj As IDataObject = TryCast(priNewInstance(tObject), IDataObject)
        If obj Is Nothing Then Return Nothing

        obj.FactoryParent = Me
        For Each att As DataObjectAttribute In tObject.GetCustomAttributes(GetType(DataObjectAttribute), False)
            If String.Equals(att.Table, sTable, StringComparison.OrdinalIgnoreCase) Then obj.Table = att.Table
        Next
        If boCompanions Then
            For Each tCompanion As Type In priCompanionTypes(tObject)
                Dim companion As IDataObjectCompanion = TryCast(priNewInstance(tCompanion), IDataObjectCompanion)
                If companion IsNot Nothing Then obj.Companions.Add(companion)
            Next
        End If

        Return obj
    End Function

    ''' <summary>
    ''' The companion types of a data object type: those named by its full name or by the end of it, and those for
    ''' every data object (empty name).
    ''' </summary>
    Private Shared Function priCompanionTypes(tObject As Type) As List(Of Type)
        Dim lisReturn As New List(Of Type)
        Dim dicCompanions As Dictionary(Of String, List(Of Type)) = DataObjectCache.CompanionsCache.GetCacheList
        If dicCompanions Is Nothing Then Return lisReturn

        Dim sFullName As String = tObject.FullName.ToLowerInvariant
        For Each kv As KeyValuePair(Of String, List(Of Type)) In dicCompanions
            If kv.Key.Length = 0 OrElse kv.Key = sFullName OrElse sFullName.EndsWith("." & kv.Key) Then
                For Each tCompanion As Type In kv.Value
                    If Not lisReturn.Contains(tCompanion) Then lisReturn.Add(tCompanion)
                Next
            End If
        Next
        Return lisReturn
    End Function

    Private Shared Function priKey(sConfigurationKey As String, sTable As String) As String
        Return String.Concat(sConfigurationKey, "|", sTable).ToLowerInvariant
    End Function

    ''' <summary>
    ''' Fills the caches with the data objects and companions of the assemblies.
    ''' </summary>
    Private Sub priLoadTypes()
        DataObjectCache.ObjectsCache.Clear()
        DataObjectCache.CompanionsCache.Clear()

        For Each asm As Assembly In Me.priAssemblies()
            For Each t As Type In priGetTypes(asm)
                If t Is Nothing OrElse Not t.IsClass OrElse t.IsAbstract Then Continue For

                If GetType(IDataObject).IsAssignableFrom(t) Then
                    For Each att As DataObjectAttribute In t.GetCustomAttributes(GetType(DataObjectAttribute), False)
                        DataObjectCache.ObjectsCache.AddType(priKey(att.Configuration, att.Table), t)
                        ' "cemfu.sqlclient" serves the factories of "cemfu" too
                        Dim iDot As Integer = att.Configuration.IndexOf("."c)
                        If iDot > 0 Then DataObjectCache.ObjectsCache.AddType(priKey(att.Configuration.Substring(0, iDot), att.Table), t)
                    Next
                End If
                If GetType(IDataObjectCompanion).IsAssignableFrom(t) Then
                    For Each att As DataObjectCompanionAttribute In t.GetCustomAttributes(GetType(DataObjectCompanionAttribute), False)
                        DataObjectCache.CompanionsCache.AddTypeList(att.DataObjectType.ToLowerInvariant, t)
                    Next
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' This library, the loaded assemblies that use it and the assemblies of the data path.
    ''' </summary>
    Private Function priAssemblies() As List(Of Assembly)
        Dim asmLibrary As Assembly = GetType(DataObjectFactory).Assembly
        Dim sLibrary As String = asmLibrary.GetName.Name
        Dim lisReturn As New List(Of Assembly) From {asmLibrary}

        If Not String.IsNullOrEmpty(sDataPath) AndAlso Directory.Exists(sDataPath) Then
            For Each sFile As String In Directory.GetFiles(sDataPath, "*.*").Where(Function(f) f.EndsWith(".dll", StringComparison.OrdinalIgnoreCase) OrElse f.EndsWith(".exe", StringComparison.OrdinalIgnoreCase))
                Try
                    Dim asmName As AssemblyName = AssemblyName.GetAssemblyName(sFile)
                    Assembly.Load(asmName)
                Catch ex As Exception
                    ' not a .NET assembly, or one that does not load here: it holds no data object
                End Try
            Next
        End If

        For Each asm As Assembly In AppDomain.CurrentDomain.GetAssemblies
            If lisReturn.Contains(asm) OrElse asm.IsDynamic Then Continue For
            If asm.GetReferencedAssemblies.Any(Function(n) n.Name = sLibrary) Then lisReturn.Add(asm)
        Next
        Return lisReturn
    End Function

    Private Shared Function priGetTypes(asm As Assembly) As Type()
        Try
            Return asm.GetTypes
        Catch ex As ReflectionTypeLoadException
            Return ex.Types
        End Try
    End Function

    ''' <summary>
    ''' A new instance by the constructor without parameters, or by one whose parameters are all optional.
    ''' </summary>
    Private Shared Function priNewInstance(t As Type) As Object
        For Each ci As ConstructorInfo In t.GetConstructors
            Dim aParams() As ParameterInfo = ci.GetParameters
            If aParams.All(Function(p) p.IsOptional) Then
                Return ci.Invoke(aParams.Select(Function(p) p.DefaultValue).ToArray)
            End If
        Next
        Return Nothing
    End Function

    Public Sub New(sConfigurationNEW As String, sDataPathNEW As String)
        sConfiguration = sConfigurationNEW
        sDataPath = sDataPathNEW
    End Sub

End Class
