' Dashboard tile that counts Statistiche rows created by the current user and modified since a
' start date. DateStart defaults to now minus Interval, and Interval itself defaults to 180 days.
' proInit resets both to sentinels so that the defaults are computed on first read.
' proExecuteQuery binds the user and the start date as parameters and returns the scalar count, or
' the base result when no connection string is found.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Enums
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Events
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums

Namespace UI.Widgets

    <NAVPage("/home/dashboard/tiles:wdgTileRecentsCount", "Visualizza il numero di elementi che hai modificato recentemente", "it")> _
    Public Class wdgTileRecentsCount
        Inherits Gentelella.Base.tagGnDivTopTile

        Private dtDateStart As Date
        Private tsInterval As TimeSpan
        Public Property Interval() As TimeSpan
            Get

                ' TimeSpan.MinValue, set by proInit, marks an unset interval and is replaced by
                ' 180 days on first read.
                If (tsInterval = TimeSpan.MinValue) Then
                    tsInterval = New TimeSpan(180, 0, 0, 0)
                End If

                Return tsInterval

            End Get
            Set(ByVal value As TimeSpan)

                If (value <> tsInterval) Then
                    tsInterval = value
                End If

            End Set
        End Property

        Public Property DateStart() As DateTime
            Get
                ' Computed once on first read and then cached, so later changes to Interval do not
                ' move the start date. With the default interval, the start is 180 days before the
                ' moment of that first read.
                If (dtDateStart = Nothing) Then
                    dtDateStart = Now.Subtract(Me.Interval)
                End If

                Return dtDateStart

            End Get
            Protected Set(ByVal value As DateTime)
                If (dtDateStart <> value) Then
                    dtDateStart = value
                End If

            End Set
        End Property

        Public Overloads Overrides ReadOnly Property Query() As String
            Get
                ' The user's CI is matched as a prefix, because LIKE compares against the
                ' parameter followed by %.
                Return "SELECT COUNT (Statistiche.GUID) FROM Statistiche WHERE ( UtenteCreazioneCI LIKE @user + '%' ) AND ( dtModifica >= @dtStart ) "

            End Get
        End Property

        Protected Overrides Function proExecuteQuery() As String
            ' Returned unchanged when the connection string is empty.
            Dim sRes As String = MyBase.proExecuteQuery

            Dim sConnString As String = BaseApp.Current.ConnectionMan.MyConnection("wdgTileRecentsCount.wdg_ValueProvider").ConnectionString

            If Not String.IsNullOrEmpty(sConnString) Then
                Dim tmpFact As DataToolsFactory = DataToolsFactory.Current(BaseApp.Current.ConnectionMan.DatabaseType)

                Using conn As DbConnection = tmpFact.Activate(Of DbConnection)(sConnString)
                    conn.Open()

                    Using cmd As DbCommand = tmpFact.Activate(Of DbCommand)(Me.Query, conn)

                        ' Wraps %, _ and [ in brackets so that LIKE treats them literally. For
                        ' example, ab_c becomes ab[_]c.
                        Dim sUser As String = Regex.Replace(CStr(clUtente.CurrentUser.Campi("CI", String.Empty)), "([%_\[])", "[$1]")

                        ' Both values go in as parameters, not into the query text.
                        Dim pars() As DbParameter = { _
                                                    tmpFact.Activate(Of DbParameter)("@user", sUser), _
                                                    tmpFact.Activate(Of DbParameter)("@dtStart", Me.DateStart) _
                                                }

                        cmd.Parameters.AddRange(pars)

                        sRes = CStr(cmd.ExecuteScalar)

                    End Using

                End Using

            End If

            Return sRes

        End Function

        ''' <summary>
        ''' Resets the fields to the sentinels that Interval and DateStart test for, before the base
        ''' initialisation runs.
        ''' </summary>
        Protected Overrides Sub proInit()
            tsInterval = TimeSpan.MinValue
            dtDateStart = Nothing

            MyBase.proInit()

        End Sub

        ''' <summary>
        ''' Initializes a new instance (of type <see cref="wdgTileRecentsCount"/>) that inherits a specific parent tag
        ''' </summary>
        ''' <param name="cParentTagNEW">The <see cref="tagBsDivRow"/> object to inherit from</param>
        Public Sub New(ByRef cParentTagNEW As tagBsDivRow)
            MyClass.New(cParentTagNEW, Nothing)

        End Sub

        ''' <summary>
        ''' Initializes a new instance (of type <see cref="wdgTileRecentsCount"/>) that inherits a specific parent tag
        ''' </summary>
        ''' <param name="cParentTagNEW">The <see cref="tagBsDivRow"/> object to inherit from</param>
        ''' <param name="deleValueProviderNEW">Dynamically defined <see cref="BsTagValueProviderEventHandler(Of String)" /> delegate to ask a instance of this tag to programmatically provide the value to set this object with.</param>
        Public Sub New(ByRef cParentTagNEW As tagBsDivRow, ByVal deleValueProviderNEW As BsTagValueProviderEventHandler(Of String))
            ' The tile starts at value 0 with a clock icon, and its title and description are
            ' passed through BaseApp.GetString.
            MyBase.New(cParentTagNEW, enSymbolsAwesome.fa_clock_o, "0", BaseApp.GetString("Elementi recenti"), BaseApp.GetString("Elementi su cui hai lavorato recentemente"), deleValueProviderNEW)

        End Sub

    End Class

End Namespace
