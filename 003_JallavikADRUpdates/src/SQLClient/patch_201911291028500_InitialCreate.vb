Imports Jallavik.Framework
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.enDBMSTypes


Namespace SQLClient

#Region " Autofix v.5.6 "

''' <summary>
'''     La classe che gestisce l'aggiornamento #1.
''' </summary>
''' <remarks>
'''     __Revisions__
'''     <list type="table">
'''         <listheader>
'''             <term>Versione</term>
'''             <description>Descrizione modifica</description>
'''         </listheader>
'''         <item>
'''             <term>[005.006.002]</term>
'''             <description>
'''                 Classe creata
'''             </description>
'''         </item>
''' 	</list>
''' </remarks>
<AutoFixAttribute(1, "Creazione del database", False, "Jallavik.ADR.Entities.Migrations.Configuration", enDBMSTypes.SQLClient)>
<AutoFixAttribute(1, "Creazione del database", False, "Jallavik.ADR.Entities.Migrations.Configuration", enDBMSTypes.SQLClient2008)>
<AutoFixAttribute(1, "Creazione del database", False, "Jallavik.ADR.Entities.Migrations.Configuration", enDBMSTypes.SQLClient2017)>
Public Class patch_201911291028500_InitialCreate
    
    Inherits Data.Entities.AutoFixer.Core.absPatchSQLEntityFramework


#Region "Proprieta'"

#Region "Pubbliche"

    ''' <summary>
    '''     Il codice sviluppo dell'aggiornamento.
    ''' </summary>
    ''' <returns>
    '''     Il <see cref="String"/> contenente il codice sviluppo 
    '''     dell'aggiornamento.
    ''' </returns>
    ''' <remarks>
    '''     __Revisions__
    '''     <list type="table">
    '''         <listheader>
    '''             <term>Versione</term>
    '''             <description>Descrizione modifica</description>
    '''         </listheader>
    '''         <item>
    '''             <term>[005.006.002]</term>
    '''             <description>
    '''                 Proprieta' creata
    '''             </description>
    '''         </item>
    ''' 	</list>
    ''' </remarks>
    Public Overrides ReadOnly Property CI As String
        Get
            ' The development code repeats the migration name from the file name. It identifies
            ' the patch apart from the numeric ID.
            Return "201911291028500_InitialCreate"
        End Get
    End Property

    ''' <summary>
    '''     La descrizione dell'aggiornamento.
    ''' </summary>
    ''' <returns>
    '''     Il <see cref="String"/> contenente la descrizione 
    '''     dell'aggiornamento.
    ''' </returns>
    ''' <remarks>
    '''     __Revisions__
    '''     <list type="table">
    '''         <listheader>
    '''             <term>Versione</term>
    '''             <description>Descrizione modifica</description>
    '''         </listheader>
    '''         <item>
    '''             <term>[005.006.002]</term>
    '''             <description>
    '''                 Proprieta' creata
    '''             </description>
    '''         </item>
    ''' 	</list>
    ''' </remarks>
    Public Overrides ReadOnly Property DS As String
        Get
            ' The description is left empty. The readable text "Creazione del database" is given
            ' only through the AutoFixAttribute lines on the class.
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    '''     L'identificativo dell'aggiornamento.
    ''' </summary>
    ''' <returns>
    '''     Il <see cref="Int32"/> che identifica il codice 
    '''     dell'aggiornamento.
    ''' </returns>
    ''' <remarks>
    '''     __Revisions__
    '''     <list type="table">
    '''         <listheader>
    '''             <term>Versione</term>
    '''             <description>Descrizione modifica</description>
    '''         </listheader>
    '''         <item>
    '''             <term>[005.006.002]</term>
    '''             <description>
    '''                 Proprieta' creata
    '''             </description>
    '''         </item>
    ''' 	</list>
    ''' </remarks>
    Public Overrides ReadOnly Property ID As Integer
        Get
            ' This must equal the first argument of all three AutoFixAttribute lines. Those lines
            ' register this one patch for SQL Server 2005, 2008 and 2017, so a change here must be
            ' made in all four places.
            Return 1
        End Get
    End Property

    ''' <summary>
    '''     Il prodotto applicativo a cui si riferisce l'aggiornamento.
    ''' </summary>
    ''' <returns>
    '''     Il <see cref="String"/> che identifica il prodotto 
    '''     applicativo.
    ''' </returns>
    ''' <remarks>
    '''     __Revisions__
    '''     <list type="table">
    '''         <listheader>
    '''             <term>Versione</term>
    '''             <description>Descrizione modifica</description>
    '''         </listheader>
    '''         <item>
    '''             <term>[005.006.002]</term>
    '''             <description>
    '''                 Proprieta' creata
    '''             </description>
    '''         </item>
    ''' 	</list>
    ''' </remarks>
    Public Overrides ReadOnly Property Prodotto As String
        Get
            ' This must be the same product string passed to each AutoFixAttribute on the class.
            Return "Jallavik.ADR.Entities.Migrations.Configuration"
        End Get
    End Property

#End Region

#End Region

#Region "Metodi"

    ''' <summary>
    '''     Esegue l'implementazione dell'aggiornamento.
    ''' </summary>
    ''' <returns>
    '''     True se l'operazione è andata a buon fine, False altrimenti.
    ''' </returns>
    ''' <remarks>
    '''     __Revisions__
    '''     <list type="table">
    '''         <listheader>
    '''             <term>Versione</term>
    '''             <description>Descrizione modifica</description>
    '''         </listheader>
    '''         <item>
    '''             <term>[005.006.002]</term>
    '''             <description>
    '''                 Metodo creato
    '''             </description>
    '''         </item>
    ''' 	</list>
    ''' </remarks>
    Public Overrides Function RunFix() As Boolean

        ' Nothing is executed against the database. The patch always reports success on every SQL
        ' Server target it is registered for.
        Return True

    End Function

#End Region

End Class

#End Region

End Namespace
