' Provides extension methods that read Entity Framework 6 metadata from a context. They find a
' set's table name from its generated SQL, key names from the object-space model, and navigation
' property names split into collection and single-reference ends from the conceptual model. They
' can also export the model as EDMX, either as an `XDocument` or as GZip bytes. The `DbContext`
' overloads reach the underlying `ObjectContext` through `IObjectContextAdapter`, and the generic
' overloads simply pass `GetType(TEntity)`.
Imports System.Data.Entity
Imports System.Data.Common
Imports System.Data.Entity.Core.Mapping
Imports System.Data.Entity.Core.Metadata.Edm
Imports System.Data.Entity.Core.Objects
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml.Linq
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Sql
Imports System.Data.Entity.Infrastructure
Imports System.IO.Compression
Imports System.Xml

Namespace Jallavik.Framework.Data.Entities
    Public Module ContextExtensions
        ''' <summary>
        ''' Any failure, including the cast to `IObjectContextAdapter`, yields an empty string
        ''' instead of an exception.
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function GetTableName(Of T As Class)(cContext As DbContext) As String
            Dim sRet As String = String.Empty
            Try
                sRet = GetTableName(Of T)(DirectCast(cContext, IObjectContextAdapter).ObjectContext)
            Catch
                sRet = String.Empty
            End Try

            Return sRet
        End Function
        ''' <summary>
        ''' Takes the table from the SQL for a plain query over the set. For "SELECT [Extent1].[Id]
        ''' AS [Id] FROM [dbo].[Orders] AS [Extent1]", the group captures "[dbo].[Orders]", with
        ''' brackets and schema kept. No match gives an empty group value, and therefore an empty
        ''' result.
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function GetTableName(Of T As Class)(cContext As ObjectContext) As String
            Dim sRet As String = String.Empty
            Try
                Dim dbQuery As ObjectQuery = cContext.CreateObjectSet(Of T)()
                Dim sql As String = dbQuery.ToTraceString
                Dim cSqlTest As New Regex("FROM\s+(?<table>.+)\s+AS")
                Dim cMatch As Match = cSqlTest.Match(sql)
                Dim sTable As String = cMatch.Groups("table").Value

                sRet = sTable
            Catch
                sRet = String.Empty
            End Try

            Return sRet
        End Function
        <Runtime.CompilerServices.Extension()>
        Public Function GetKeyNames(Of TEntity As Class)(cContext As DbContext) As String()
            Return GetKeyNames(cContext, GetType(TEntity))
        End Function
        ''' <summary>
        ''' Finds the one object-space entity type whose CLR type is `typeEntity` and returns its
        ''' key property names in metadata order. `Single` throws if no type or more than one type
        ''' matches, and nothing here catches that.
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function GetKeyNames(cContext As DbContext, typeEntity As Type) As String()
            Dim cWorkspace As MetadataWorkspace = DirectCast(cContext, IObjectContextAdapter).ObjectContext.MetadataWorkspace
            Dim objectItemCollection As ObjectItemCollection = CType(cWorkspace.GetItemCollection(DataSpace.OSpace), ObjectItemCollection)
            Dim typeEntity_KeyProperties As ReadOnlyMetadataCollection(Of EdmProperty) = cWorkspace.GetItems(Of EntityType)(DataSpace.OSpace) _
                .Single(Function(e) objectItemCollection.GetClrType(e) Is typeEntity).KeyProperties

            Return typeEntity_KeyProperties.Select(Function(p) p.Name).ToArray()
        End Function
        <Runtime.CompilerServices.Extension()>
        Public Function GetCollectionMethods(Of TEntity As Class)(cContext As DbContext) As String()
            Return GetCollectionMethods(cContext, GetType(TEntity))
        End Function
        ''' <summary>
        ''' Looks up the conceptual entity type by the CLR full name and reads its "Members"
        ''' metadata property. It keeps only navigation properties whose type is a collection,
        ''' meaning the many side of a relationship. `GetItem` and `First` throw when the type or
        ''' the property is not found.
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function GetCollectionMethods(cContext As DbContext, typeEntity As Type) As String()
            Dim cWorkspace As MetadataWorkspace = DirectCast(cContext, IObjectContextAdapter).ObjectContext.MetadataWorkspace
            Dim members = CType(cWorkspace.GetItem(Of EntityType)(typeEntity.FullName, DataSpace.CSpace).MetadataProperties.First(Function(p) p.Name = "Members").Value, IEnumerable(Of EdmMember))

            Return members.Where(Function(p) p.BuiltInTypeKind = BuiltInTypeKind.NavigationProperty AndAlso CType(p.TypeUsage.EdmType, MetadataItem).BuiltInTypeKind = BuiltInTypeKind.CollectionType) _
                    .Select(Function(p) p.Name).ToArray()
        End Function
        <Runtime.CompilerServices.Extension()>
        Public Function GetReferenceMethods(Of TEntity As Class)(cContext As DbContext) As String()
            Return GetReferenceMethods(cContext, GetType(TEntity))
        End Function
        ''' <summary>
        ''' Works like `GetCollectionMethods`, but it keeps navigation properties typed as a single
        ''' `EntityType`, meaning the reference side of a relationship.
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function GetReferenceMethods(cContext As DbContext, typeEntity As Type) As String()
            Dim cWorkspace As MetadataWorkspace = DirectCast(cContext, IObjectContextAdapter).ObjectContext.MetadataWorkspace
            Dim members = CType(cWorkspace.GetItem(Of EntityType)(typeEntity.FullName, DataSpace.CSpace).MetadataProperties.First(Function(p) p.Name = "Members").Value, IEnumerable(Of EdmMember))

            Return members.Where(Function(p) p.BuiltInTypeKind = BuiltInTypeKind.NavigationProperty AndAlso CType(p.TypeUsage.EdmType, MetadataItem).BuiltInTypeKind = BuiltInTypeKind.EntityType) _
                    .Select(Function(p) p.Name).ToArray()
        End Function
        ''' <summary>
        ''' Writes the context's model as indented EDMX into memory, then parses it back into an
        ''' `XDocument`.
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function GetModelXDocument(cContext As DbContext) As XDocument
            Dim cRet As XDocument = Nothing
            Using cMemStream As New MemoryStream()
                Using cXMLWriter As XmlWriter = XmlWriter.Create(cMemStream, New XmlWriterSettings() With {.Indent = True})
                    EdmxWriter.WriteEdmx(cContext, cXMLWriter)
                End Using
                ' The writer's `Using` has already ended, which flushes the EDMX to the stream.
                ' Rewinding is needed because `Load` reads from the current position, which is
                ' still at the end after writing.
                cMemStream.Position = 0
                cRet = XDocument.Load(cMemStream)
            End Using

            Return cRet
        End Function
        ''' <summary>
        ''' Returns `Nothing` only if `GetModelXDocument` returns `Nothing`. Otherwise the saved XML
        ''' is GZip-compressed in memory.
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function GetModelXDocumentCompressed(cContext As DbContext) As Byte()
            Dim byRet() As Byte = Nothing
            Dim cModelXDocument As XDocument = cContext.GetModelXDocument
            If cModelXDocument IsNot Nothing Then
                Using cMemStream As New MemoryStream()
                    Using cZipStream As New GZipStream(cMemStream, CompressionMode.Compress)
                        cModelXDocument.Save(cZipStream)
                    End Using
                    ' The `GZipStream` must be disposed before `ToArray` so that its final
                    ' compressed block is written. `ToArray` still works after that disposal
                    ' closes the `MemoryStream`.
                    byRet = cMemStream.ToArray()
                End Using
            End If

            Return byRet
        End Function
        ''' <summary>
        ''' Reads every metadata property value of every member of the conceptual entity type.
        ''' Exceptions are swallowed per value and per member, so one unreadable entry does not stop
        ''' the loop; nothing is returned or stored.
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Sub DebugEntityTypeMembers(cContext As DbContext, typeEntity As Type)
            Dim cWorkspace As MetadataWorkspace = DirectCast(cContext, IObjectContextAdapter).ObjectContext.MetadataWorkspace
            Dim cMembers = CType(cWorkspace.GetItem(Of EntityType)(typeEntity.FullName, DataSpace.CSpace).MetadataProperties.First(Function(p) p.Name = "Members").Value, IEnumerable(Of EdmMember))

            For Each cMember As EdmMember In cMembers
                Try
                    Dim cMemberAttributes = From memberAttribute In cMember.MetadataProperties Select New With {.Name = memberAttribute.Name, .Value = memberAttribute.Value}
                    For Each memberAttr In cMemberAttributes
                        Try
                            Dim oValue As Object = memberAttr.Value

                        Catch ex As Exception

                        End Try
                    Next

                Catch ex As Exception

                End Try
            Next
        End Sub
    End Module

End Namespace
