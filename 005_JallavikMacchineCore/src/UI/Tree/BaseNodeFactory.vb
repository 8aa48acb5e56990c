' Maps BaseNodeInfoAttribute keys (object name plus parent name) to BaseNode subclasses and
' creates nodes from them. Types are registered by scanning assemblies for BaseNode subclasses
' that carry the attribute. Each match goes into BaseNodes and into the shared BaseNodeTypeCache.
' Constructors scan only while that cache is empty, and otherwise reuse it. Each Create resolves a
' type through priCreateType, instantiates it with Activator using the row or reader constructor
' when one is passed, then applies role-based permissions through priCreateAuth.
Imports System.IO
Imports System.Reflection
Imports Jallavik.Framework.Users

Namespace UI.Tree

    Public Class BaseNodeFactory

        Private dicBaseNodes As Dictionary(Of BaseNodeInfoAttribute, Type)

        Public Property BaseNodes() As Dictionary(Of BaseNodeInfoAttribute, Type)
            Get
                Return dicBaseNodes
            End Get
            Protected Set(ByVal value As Dictionary(Of BaseNodeInfoAttribute, Type))
                dicBaseNodes = value
            End Set
        End Property

        Private Function priCreateType(ByVal sTableName As String, ByVal sParent As String) As Type
            Dim oType As Type = Nothing
            Dim oBaseNodeInfoAttribute As BaseNodeInfoAttribute = Nothing
            If Not String.IsNullOrEmpty(sTableName) And Not String.IsNullOrEmpty(sParent) Then
                ' System.Attribute compares and hashes instances by their field values, so a
                ' freshly built attribute with the same two names finds the registered key.
                oBaseNodeInfoAttribute = New BaseNodeInfoAttribute(sTableName, sParent)
            Else
                ' With either name empty, the first key whose Oggetto, or non-empty Parent, matches
                ' wins, in dictionary enumeration order.
                For Each oBaseNodeInfoAttributeInArray As BaseNodeInfoAttribute In BaseNodes.Keys
                    If oBaseNodeInfoAttributeInArray.Oggetto = sTableName OrElse (Not String.IsNullOrEmpty(sParent) AndAlso oBaseNodeInfoAttributeInArray.Parent = sParent) Then
                        oBaseNodeInfoAttribute = oBaseNodeInfoAttributeInArray
                        Exit For
                    End If
                Next
            End If

            ' A name with no registered type throws ArgumentException naming the table.
            If oBaseNodeInfoAttribute Is Nothing OrElse Not BaseNodes.TryGetValue(oBaseNodeInfoAttribute, oType) Then
                Throw New ArgumentException("Object not found: " + sTableName)
            Else
                Return oType
            End If
        End Function

        Private Function priCreateType(ByVal sTableName As String) As Type
            Dim oType As Type = Nothing
            Dim oBaseNodeInfoAttribute As BaseNodeInfoAttribute = Nothing

            ' Takes the first key whose Oggetto matches, in enumeration order. When the same name
            ' is registered under several parents, the first one enumerated wins.
            For Each oBaseNodeInfoAttributeInArray As BaseNodeInfoAttribute In BaseNodes.Keys
                If oBaseNodeInfoAttributeInArray.Oggetto = sTableName Then
                    oBaseNodeInfoAttribute = oBaseNodeInfoAttributeInArray
                    Exit For
                End If
            Next

            If oBaseNodeInfoAttribute Is Nothing OrElse Not BaseNodes.TryGetValue(oBaseNodeInfoAttribute, oType) Then
                Throw New ArgumentException("Object not found: " + sTableName)
            Else
                Return oType
            End If
        End Function

        ''' <summary>
        ''' Tecnico gets Deny and Sistema gets Allowed. Other roles and logged-out users keep
        ''' whatever the node's constructor set. It runs after construction, so it overrides
        ''' constructor-set values for those two roles.
        ''' </summary>
        Private Sub priCreateAuth(ByRef node As BaseNode)
            If clUtente.CurrentUser.IsLogged Then
                Select Case clUtente.CurrentUser.Ruolo
                    Case enRuoliUtente.Tecnico
                        node.UserAllowedOperation = BaseNode.UserAllowedOperationEnum.Deny

                    Case enRuoliUtente.Sistema
                        node.UserAllowedOperation = BaseNode.UserAllowedOperationEnum.Allowed

                End Select
            End If
        End Sub

        Public Sub AddTypes(ByVal sFolderPath As String)
            ' Scans only the folder's top level. Files are loaded with boThrow False, so a file
            ' that fails to load is skipped silently.
            Dim dataObjectsFileList() As String = Directory.GetFiles(sFolderPath, "*.dll")
            If dataObjectsFileList IsNot Nothing AndAlso dataObjectsFileList.Length > 0 Then
                For Each dataObjectsFile As String In dataObjectsFileList
                    AddTypes(dataObjectsFile, False)
                Next
            End If
        End Sub

        Public Sub AddTypes(ByVal sASMFile As String, boThrow As Boolean)
            ' With boThrow False, any exception from loading the file or reading its types is
            ' swallowed and the file adds nothing. With True it propagates.
            Try
                Dim dataObjectsASM As Assembly = Assembly.LoadFile(sASMFile)
                AddTypes(dataObjectsASM)
            Catch ex As Exception When Not boThrow
            End Try
        End Sub

        Public Sub AddTypes(ByVal ASM As Assembly)
            For Each nodeType As Type In ASM.GetTypes
                ' inherit False means a subclass without its own attribute isn't registered, even
                ' though the attribute's usage allows inheritance.
                Dim baseNodeInfoAttributeArray() As BaseNodeInfoAttribute = DirectCast(Attribute.GetCustomAttributes(nodeType, GetType(BaseNodeInfoAttribute), False), BaseNodeInfoAttribute())
                If baseNodeInfoAttributeArray IsNot Nothing AndAlso
                    baseNodeInfoAttributeArray.Length > 0 AndAlso
                    GetType(BaseNode).IsAssignableFrom(nodeType) Then
                    For Each nodeInfoAttribute As BaseNodeInfoAttribute In baseNodeInfoAttributeArray
                        ' The first type registered for an attribute wins, and later duplicates
                        ' are ignored.
                        If Not BaseNodes.ContainsKey(nodeInfoAttribute) Then
                            BaseNodes.Add(nodeInfoAttribute, nodeType)
                            BaseNodeTypeCache.TypesCache.AddType(nodeInfoAttribute, nodeType)
                        End If
                    Next
                End If
            Next
        End Sub

        Public Function Create(ByVal sTableName As String, ByVal sParent As String, ByVal rdr As System.Data.Common.DbDataReader) As BaseNode
            Dim oRowTableValue As BaseNode = Nothing
            Dim oType As Type = priCreateType(sTableName, sParent)
            ' A non-null reader needs a public constructor taking it; otherwise Activator throws
            ' MissingMethodException. Without a reader, a parameterless constructor is used, even
            ' a non-public one.
            If rdr Is Nothing Then
                oRowTableValue = DirectCast(Activator.CreateInstance(oType, True), BaseNode)
            Else
                oRowTableValue = DirectCast(Activator.CreateInstance(oType, New Object() {rdr}), BaseNode)
            End If

            priCreateAuth(oRowTableValue)

            Return oRowTableValue
        End Function

        Public Function Create(ByVal sTableName As String, ByVal sParent As String, ByVal row As System.Data.DataRow) As BaseNode
            Dim oRowTableValue As BaseNode = Nothing
            Dim oType As Type = priCreateType(sTableName, sParent)
            If row Is Nothing Then
                oRowTableValue = DirectCast(Activator.CreateInstance(oType, True), BaseNode)
            Else
                oRowTableValue = DirectCast(Activator.CreateInstance(oType, New Object() {row}), BaseNode)
            End If

            priCreateAuth(oRowTableValue)

            Return oRowTableValue
        End Function

        Public Function Create(ByVal sTableName As String, ByVal sParent As String) As BaseNode
            Dim oRowTableValue As BaseNode
            Dim oType As Type = priCreateType(sTableName, sParent)
            oRowTableValue = DirectCast(Activator.CreateInstance(oType, True), BaseNode)
            priCreateAuth(oRowTableValue)

            Return oRowTableValue
        End Function

        Public Function Create(ByVal sTableName As String) As BaseNode
            Dim oRowTableValue As BaseNode
            Dim oType As Type = priCreateType(sTableName)
            oRowTableValue = DirectCast(Activator.CreateInstance(oType, True), BaseNode)
            priCreateAuth(oRowTableValue)
            Return oRowTableValue
        End Function

        Public Function Create(ByVal sTableName As String, ByVal row As System.Data.DataRow) As BaseNode
            Dim oRowTableValue As BaseNode = Nothing
            Dim oType As Type = priCreateType(sTableName)
            If row Is Nothing Then
                oRowTableValue = DirectCast(Activator.CreateInstance(oType, True), BaseNode)
            Else
                oRowTableValue = DirectCast(Activator.CreateInstance(oType, New Object() {row}), BaseNode)
            End If

            priCreateAuth(oRowTableValue)

            Return oRowTableValue
        End Function

        Public Sub New(assembly As Assembly)
            ' Once the shared cache has entries, the assembly argument is ignored. A second
            ' factory built for another assembly gets the types already cached.
            If BaseNodeTypeCache.TypesCache.IsEmpty Then
                BaseNodes = New Dictionary(Of BaseNodeInfoAttribute, Type)
                AddTypes(assembly)
            Else
                BaseNodes = BaseNodeTypeCache.TypesCache.GetCache()
            End If

        End Sub

        Public Sub New(dataObjectsDirectory As String)
            If BaseNodeTypeCache.TypesCache.IsEmpty Then
                BaseNodes = New Dictionary(Of BaseNodeInfoAttribute, Type)
                AddTypes(dataObjectsDirectory)
            Else
                BaseNodes = BaseNodeTypeCache.TypesCache.GetCache()
            End If

        End Sub

        Public Sub New()
            ' Defaults to the assembly that contains this factory.
            Me.New(Assembly.GetExecutingAssembly)
        End Sub

    End Class

    ''' <summary>
    ''' AllowMultiple lets one class register for several object/parent pairs.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class Or AttributeTargets.Struct, Inherited:=True, AllowMultiple:=True)>
    Public Class BaseNodeInfoAttribute
        Inherits Attribute
        Implements IComparable(Of BaseNodeInfoAttribute)

        Private sOggetto As String, sParent As String

        Public ReadOnly Property Oggetto() As String
            Get
                Return sOggetto
            End Get
        End Property

        Public ReadOnly Property Parent() As String
            Get
                Return sParent
            End Get
        End Property

        Public Sub New(ByVal oggetto As String, ByVal parent As String)
            sOggetto = oggetto
            sParent = parent
        End Sub

        ''' <summary>
        ''' Orders by Oggetto only. Dictionary lookups don't use it.
        ''' </summary>
        Public Function CompareTo(ByVal other As BaseNodeInfoAttribute) As Integer Implements IComparable(Of BaseNodeInfoAttribute).CompareTo
            Return Oggetto.CompareTo(other.Oggetto)
        End Function

    End Class

End Namespace
