' Missing type of the first commit, written from its callers (EntityMigrator and the Entity
' Framework patches): what a DbContext's model tells about its entity types.
Imports System.Data.Entity
Imports System.Data.Entity.Core.Metadata.Edm
Imports System.Data.Entity.Infrastructure
Imports System.IO
Imports System.IO.Compression
Imports System.Runtime.CompilerServices
Imports System.Xml

Namespace Jallavik.Framework.Data.Entities

    Public Module ContextExtensions

        Private Function priEntityType(ByVal ctx As DbContext, ByVal tType As Type) As EntityType
            Dim oc As Global.System.Data.Entity.Core.Objects.ObjectContext = CType(ctx, IObjectContextAdapter).ObjectContext
            Dim ws As MetadataWorkspace = oc.MetadataWorkspace
            ws.LoadFromAssembly(tType.Assembly)
            Return ws.GetItems(Of EntityType)(DataSpace.OSpace).FirstOrDefault(Function(e) e.Name = tType.Name)
        End Function

        ''' <summary>Names of the key properties of the entity type, in key order (empty when the type is not in the model).</summary>
        <Extension()>
        Public Function GetKeyNames(ByVal ctx As DbContext, ByVal tType As Type) As String()
            Dim et As EntityType = priEntityType(ctx, tType)
            If et Is Nothing Then Return New String() {}
            Return et.KeyMembers.Select(Function(m) m.Name).ToArray()
        End Function

        ''' <summary>Navigation properties of the type that lead to many entities.</summary>
        <Extension()>
        Public Function GetCollectionMethods(ByVal ctx As DbContext, ByVal tType As Type) As String()
            Dim et As EntityType = priEntityType(ctx, tType)
            If et Is Nothing Then Return New String() {}
            Return et.NavigationProperties.Where(Function(n) n.ToEndMember.RelationshipMultiplicity = RelationshipMultiplicity.Many).Select(Function(n) n.Name).ToArray()
        End Function

        ''' <summary>Navigation properties of the type that lead to one entity (or none).</summary>
        <Extension()>
        Public Function GetReferenceMethods(ByVal ctx As DbContext, ByVal tType As Type) As String()
            Dim et As EntityType = priEntityType(ctx, tType)
            If et Is Nothing Then Return New String() {}
            Return et.NavigationProperties.Where(Function(n) n.ToEndMember.RelationshipMultiplicity <> RelationshipMultiplicity.Many).Select(Function(n) n.Name).ToArray()
        End Function

        ''' <summary>The context's model as EDMX, gzip-compressed (the form of the Model column of __MigrationHistory).</summary>
        <Extension()>
        Public Function GetModelXDocumentCompressed(ByVal ctx As DbContext) As Byte()
            Using ms As New MemoryStream()
                Using gz As New GZipStream(ms, CompressionMode.Compress, True)
                    Using xw As XmlWriter = XmlWriter.Create(gz, New XmlWriterSettings() With {.Indent = True})
                        EdmxWriter.WriteEdmx(ctx, xw)
                    End Using
                End Using
                Return ms.ToArray()
            End Using
        End Function

    End Module

End Namespace
