Namespace Jallavik.Framework.Data

    ''' <summary>
    ''' Enumera i DBMS supportati dal framework
    ''' </summary>
    Public Enum enDBMSTypes
        ''' <summary>
        ''' Non impostato
        ''' </summary>
        None

        ''' <summary>
        ''' Motore DB SQLite
        ''' </summary>
        SQLite = 3

        ''' <summary>
        ''' Motore DB Microsoft SQL Server CE
        ''' </summary>
        SQLServerCE = 40

        ''' <summary>
        ''' Motore DB Microsoft SQL Server
        ''' </summary>
        SQLClient = 900

        ''' <summary>
        ''' Motore DB Microsoft SQL Server PER Sql Server 2012
        ''' </summary>
        SQLClientLocalDB2012 = 1100

        ''' <summary>
        ''' Motore DB Microsoft SQL Server PER Sql Server 2014
        ''' </summary>
        SQLClientLocalDB2014 = 1299

        ' The SQL Server types run from SQLClient to SQLServer2999.
        SQLServer2999 = 2999
        ' SQL Server by version, numbered as SQLClient (9.00, SQL Server 2005) and SQLClientLocalDB2012 (11.00)
        SQLClient2008 = 1000
        SQLClient2017 = 1400

    End Enum

End Namespace
