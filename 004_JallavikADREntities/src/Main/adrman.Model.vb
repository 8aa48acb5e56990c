Imports System.Data.Entity
Imports System.Data.Entity.Core.Metadata.Edm
Imports System.Data.Entity.ModelConfiguration.Conventions
Imports Jallavik.Framework.Data.Entities

Namespace Main

    Partial Public Class adrman

        ''' <summary>
        ''' The mapping that the entities' names do not give by themselves: the foreign keys are named after
        ''' their navigation property (GUIDP_Azienda for Azienda, GUID_TipoUM for TipoUM, GUIDP_Doc for Doc,
        ''' GUIDP_Entita for Entita), the company logo is GUID_Logo, the many-to-many links have their rel
        ''' tables, and the copy switch and handler of ISupportEditCopyEntity (UseDefaultDelegate,
        ''' DefaultDelegate) belong to the copy command, not to the tables.
        ''' </summary>
        Protected Overrides Sub OnModelCreating(modelBuilder As DbModelBuilder)
            MyBase.OnModelCreating(modelBuilder)

            modelBuilder.Conventions.AddBefore(Of ForeignKeyAssociationMultiplicityConvention)(New NavigationForeignKeyConvention())

            modelBuilder.Types().Where(Function(t) GetType(ISupportEditCopyEntity).IsAssignableFrom(t)).Configure(
                Sub(c)
                    c.Ignore(NameOf(ISupportEditCopyEntity.UseDefaultDelegate))
                    c.Ignore(NameOf(ISupportEditCopyEntity.DefaultDelegate))
                End Sub)

            modelBuilder.Entity(Of Azienda)().HasOptional(Function(a) a.fraBLOB).WithMany(Function(b) b.Azienda).HasForeignKey(Function(a) a.GUID_Logo)

            modelBuilder.Entity(Of Doc)().HasMany(Function(d) d.EventoParticolare).WithMany(Function(e) e.Doc).Map(
                Sub(m) m.ToTable("relDocEventoParticolare").MapLeftKey("GUIDP_Doc").MapRightKey("GUIDP_EventoParticolare"))
            modelBuilder.Entity(Of TrasportoRiga)().HasMany(Function(r) r.Doc).WithMany(Function(d) d.TrasportoRiga).Map(
                Sub(m) m.ToTable("relTrasportoRigaDoc").MapLeftKey("GUIDP_TrasportoRiga").MapRightKey("GUIDP_Doc"))
            modelBuilder.Entity(Of TrasportoRiga)().HasMany(Function(r) r.DocEsenzione).WithMany(Function(d) d.TrasportoRiga).Map(
                Sub(m) m.ToTable("relTrasportoRigaDocEsenzione").MapLeftKey("GUIDP_TrasportoRiga").MapRightKey("GUIDP_DocEsenzione"))
        End Sub

        ''' <summary>A foreign key is the GUIDP_ or GUID_ property named after the dependent's navigation property.</summary>
        Private NotInheritable Class NavigationForeignKeyConvention
            Inherits ForeignKeyDiscoveryConvention

            Protected Overrides Function MatchDependentKeyProperty(associationType As AssociationType, dependentAssociationEnd As AssociationEndMember, dependentProperty As EdmProperty, principalEntityType As EntityType, principalKeyProperty As EdmProperty) As Boolean
                Dim nav As NavigationProperty = dependentAssociationEnd.GetEntityType().NavigationProperties.FirstOrDefault(Function(n) n.RelationshipType Is associationType)
                If nav Is Nothing Then Return False
                Return dependentProperty.Name = "GUIDP_" & nav.Name OrElse dependentProperty.Name = "GUID_" & nav.Name
            End Function
        End Class

    End Class

End Namespace
