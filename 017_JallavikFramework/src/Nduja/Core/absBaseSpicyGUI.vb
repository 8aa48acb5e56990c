' Provides the licensing GUI layer's shared plumbing: string-keyed resource and configuration
' stores, custom events kept in a lazily created EventHandlerList, auto-updater hookup for forms,
' and overridable license-value accessors that fall back to the caller's default. The generic
' subclass creates a TNduja in its constructor, attaches the exception handler a derived class
' supplies, initialises the TNduja, and then answers LeftDays, GetLicenseValue and
' LicenseDetailedDescription from it. One RefreshToolStripItem overload stores a toolbar item and
' its settings in the resource store, and the parameterless overload reads them back later.
' Construction order matters: the base constructor resolves the authentication code and the
' event-manager constants before the subclass builds and initialises its TNduja.
Imports System.Drawing
Imports System.Windows.Forms
Imports Jallavik.Framework.AutoUpdater.Core
Imports System.Security
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Data.JSON
Imports Jallavik.Framework.Security
Imports Jallavik.Framework.Nduja.Core.Enums
Imports System.ComponentModel
Imports System.Data

Namespace Jallavik.Framework.Nduja.Core

    Public MustInherit Class absBaseSpicyGUI : Implements ISpicyGUI

#Region "Public declarations"

        ''' <summary>
        ''' Handlers are stored in the Events list under a string key. The first handler is
        ''' registered through EventHandlerList.AddHandler, and later ones are merged into the
        ''' stored multicast delegate. The other two events in this region follow the same pattern.
        ''' </summary>
        <Obsolete("Non più supportato, da spostare in Nduja.Legacy.clBaseNdujaGUI")>
        Public Custom Event NdujaActivationCompleted As EventHandler(Of EventArgs) Implements ISpicyGUI.NdujaActivationCompleted
            AddHandler(value As EventHandler(Of EventArgs))
                Dim handler As EventHandler(Of EventArgs) = CType(Me.Events("NdujaActivationCompleted"), EventHandler(Of EventArgs))
                If (handler Is Nothing) Then
                    Me.Events.AddHandler("NdujaActivationCompleted", value)
                Else
                    ' Replacing the stored entry with the combined delegate keeps one multicast
                    ' delegate per key, so RaiseEvent invokes every subscriber in the order they
                    ' were added.
                    Me.Events("NdujaActivationCompleted") = CType([Delegate].Combine(handler, value), EventHandler(Of EventArgs))
                End If
            End AddHandler

            RemoveHandler(value As EventHandler(Of EventArgs))
                Dim handler As EventHandler(Of EventArgs) = CType(Me.Events("NdujaActivationCompleted"), EventHandler(Of EventArgs))
                ' When no delegate is stored, the call goes to EventHandlerList.RemoveHandler, so
                ' removing from an empty key does not throw.
                If (handler Is Nothing) Then
                    Me.Events.RemoveHandler("NdujaActivationCompleted", value)
                Else
                    ' Removing the last subscriber makes Delegate.Remove return Nothing, which is
                    ' stored under the key, so the next add takes the first branch again.
                    Me.Events("NdujaActivationCompleted") = CType([Delegate].Remove(handler, value), EventHandler(Of EventArgs))
                End If
            End RemoveHandler

            RaiseEvent(sender As Object, e As EventArgs)
                ' The delegate is read once into a local, so handlers added or removed while this
                ' raise is running do not affect the current invocation.
                Dim handler As EventHandler(Of EventArgs) = CType(Me.Events("NdujaActivationCompleted"), EventHandler(Of EventArgs))
                If (handler IsNot Nothing) Then
                    handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        <Obsolete("Non più supportato, da spostare in Nduja.Legacy.clBaseNdujaGUI")>
        Public Custom Event CheckOnlineNdujaKeyStatusCompleted As EventHandler(Of EventArgs(Of enNdujaKeyStatus)) Implements ISpicyGUI.CheckOnlineNdujaKeyStatusCompleted
            AddHandler(value As EventHandler(Of EventArgs(Of enNdujaKeyStatus)))
                ' Same storage pattern as NdujaActivationCompleted; the payload is an
                ' enNdujaKeyStatus wrapped in EventArgs(Of T).
                Dim handler As EventHandler(Of EventArgs(Of enNdujaKeyStatus)) = CType(Me.Events("CheckOnlineNdujaKeyStatusCompleted"), EventHandler(Of EventArgs(Of enNdujaKeyStatus)))
                If (handler Is Nothing) Then
                    Me.Events.AddHandler("CheckOnlineNdujaKeyStatusCompleted", value)
                Else
                    Me.Events("CheckOnlineNdujaKeyStatusCompleted") = CType([Delegate].Combine(handler, value), EventHandler(Of EventArgs(Of enNdujaKeyStatus)))
                End If
            End AddHandler

            RemoveHandler(value As EventHandler(Of EventArgs(Of enNdujaKeyStatus)))
                Dim handler As EventHandler(Of EventArgs(Of enNdujaKeyStatus)) = CType(Me.Events("CheckOnlineNdujaKeyStatusCompleted"), EventHandler(Of EventArgs(Of enNdujaKeyStatus)))
                If (handler Is Nothing) Then
                    Me.Events.RemoveHandler("CheckOnlineNdujaKeyStatusCompleted", value)
                Else
                    Me.Events("CheckOnlineNdujaKeyStatusCompleted") = CType([Delegate].Remove(handler, value), EventHandler(Of EventArgs(Of enNdujaKeyStatus)))
                End If
            End RemoveHandler

            RaiseEvent(sender As Object, e As EventArgs(Of enNdujaKeyStatus))
                Dim handler As EventHandler(Of EventArgs(Of enNdujaKeyStatus)) = CType(Me.Events("CheckOnlineNdujaKeyStatusCompleted"), EventHandler(Of EventArgs(Of enNdujaKeyStatus)))
                If (handler IsNot Nothing) Then
                    handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Carries a text description of the current operation, and is raised by both
        ''' OnOperationChanged overloads, including the one that formats exceptions.
        ''' </summary>
        Public Custom Event OperationChanged As EventHandler(Of EventArgs(Of String))
            AddHandler(value As EventHandler(Of EventArgs(Of String)))
                Dim handler As EventHandler(Of EventArgs(Of String)) = CType(Me.Events("OperationChanged"), EventHandler(Of EventArgs(Of String)))
                If (handler Is Nothing) Then
                    Me.Events.AddHandler("OperationChanged", value)
                Else
                    Me.Events("OperationChanged") = CType([Delegate].Combine(handler, value), EventHandler(Of EventArgs(Of String)))
                End If
            End AddHandler

            RemoveHandler(value As EventHandler(Of EventArgs(Of String)))
                Dim handler As EventHandler(Of EventArgs(Of String)) = CType(Me.Events("OperationChanged"), EventHandler(Of EventArgs(Of String)))
                If (handler Is Nothing) Then
                    Me.Events.RemoveHandler("OperationChanged", value)
                Else
                    Me.Events("OperationChanged") = CType([Delegate].Remove(handler, value), EventHandler(Of EventArgs(Of String)))
                End If
            End RemoveHandler

            RaiseEvent(sender As Object, e As EventArgs(Of String))
                Dim handler As EventHandler(Of EventArgs(Of String)) = CType(Me.Events("OperationChanged"), EventHandler(Of EventArgs(Of String)))
                If (handler IsNot Nothing) Then
                    handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region "Private/Protected declarations"

        ''' <summary>
        ''' Created on first access through the Events property. The OnXxx raise methods test this
        ''' field directly, so raising with no subscribers never allocates the list.
        ''' </summary>
        Private cEvents As System.ComponentModel.EventHandlerList = Nothing
        ''' <summary>
        ''' Created with capacity 10 on the first Resource set, and Nothing until then. It also
        ''' holds the parameters that RefreshToolStripItem stores.
        ''' </summary>
        Private dicResources As Dictionary(Of String, Object) = Nothing
        ''' <summary>
        ''' Backing store for Configuration. Its entries are also copied into SystemInformationCache
        ''' the first time that cache is built.
        ''' </summary>
        Private dicConfiguration As Dictionary(Of String, String) = Nothing
        ''' <summary>
        ''' Only stored and returned by DisplaySeverity; nothing in this class reads it for logging.
        ''' </summary>
        Private byDisplaySeverity As enGlobalLoggerSeverity = enGlobalLoggerSeverity.DBGDebug
        ''' <summary>
        ''' Changed only through the IsDemo setter, which also updates the application's auto-update
        ''' blocked reason.
        ''' </summary>
        Private boDemo As Boolean = False
        Private cAutoUpdater As absAutoUpdater = Nothing
        ''' <summary>
        ''' Cached JSON text. An empty value means it has not been built yet or the last build
        ''' failed, and either way the next read rebuilds it.
        ''' </summary>
        Private sSystemInformationCache As String = String.Empty
        ''' <summary>
        ''' Assigned once in the constructor and exposed read-only through AuthenticationCode.
        ''' </summary>
        Private sAuthenticationCode As String

#End Region

#Region "Properties"

        ''' <summary>
        ''' Creates the list lazily, so instances that nobody subscribes to never allocate it.
        ''' </summary>
        Protected Overridable ReadOnly Property Events As System.ComponentModel.EventHandlerList
            Get
                If cEvents Is Nothing Then
                    cEvents = New System.ComponentModel.EventHandlerList()
                End If
                Return cEvents
            End Get
        End Property

        ''' <summary>
        ''' The generic subclass attaches this handler to the TNduja's ExceptionThrown while it is
        ''' being constructed. That happens before a derived constructor body runs, so an override
        ''' must not depend on fields that body sets. Returning Nothing skips the wiring.
        ''' </summary>
        Friend MustOverride ReadOnly Property NdujaExceptionThrownDelegate As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs)

#End Region

#Region "ISpicyGUI Members"

        ''' <summary>
        ''' Returns Nothing for a missing key or an empty store, rather than throwing. A stored
        ''' Nothing also comes back as Nothing, so callers cannot tell an absent key from a null
        ''' value. Once the store holds entries, a Nothing key makes TryGetValue throw.
        ''' </summary>
        Public Overridable Property Resource(sKey As String) As Object Implements ISpicyGUI.Resource
            Get
                Dim objResult As Object = Nothing
                If (dicResources IsNot Nothing AndAlso dicResources.Count > 0) Then
                    If (Not dicResources.TryGetValue(sKey, objResult)) Then
                        objResult = Nothing
                    End If
                End If

                Return objResult
            End Get

            Set(value As Object)
                ' Inizializzo la collection se necessario
                If (dicResources Is Nothing) Then dicResources = New Dictionary(Of String, Object)(10)

                ' Elimino la proprietà se presente e la rigenero anche passando un Object Null / Nothing
                If (Not dicResources.ContainsKey(sKey)) Then
                    dicResources.Add(sKey, value)
                Else
                    dicResources(sKey) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Works like Resource, except that a missing key, or a store that was never created,
        ''' yields String.Empty. A value explicitly set to Nothing is still returned as Nothing.
        ''' </summary>
        Public Overridable Property Configuration(sKey As String) As String Implements ISpicyGUI.Configuration
            Get
                Dim sResult As String = String.Empty
                If (dicConfiguration IsNot Nothing AndAlso dicConfiguration.Count > 0) Then
                    If (Not dicConfiguration.TryGetValue(sKey, sResult)) Then
                        sResult = String.Empty
                    End If
                End If

                Return sResult
            End Get

            Set(value As String)
                ' Inizializzo la collection se necessario
                If (dicConfiguration Is Nothing) Then dicConfiguration = New Dictionary(Of String, String)(10)

                ' Elimino la proprietà se presente e la rigenero anche passando un Object Null / Nothing
                If (Not dicConfiguration.ContainsKey(sKey)) Then
                    dicConfiguration.Add(sKey, value)
                Else
                    dicConfiguration(sKey) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Parameterless form of ShowAdvice. The overload that takes a custom message and modality
        ''' is also left to derived classes.
        ''' </summary>
        Public MustOverride Function ShowAdvice() As Boolean Implements ISpicyGUI.ShowAdvice

        Public MustOverride Function ActivationWizard() As Boolean Implements ISpicyGUI.ActivationWizard

        Public MustOverride Function CheckActivation() As Boolean Implements ISpicyGUI.CheckActivation

        Public MustOverride Function ShowAdvice(sCustomInformationMessage As String, boIsModal As Boolean) As Boolean Implements ISpicyGUI.ShowAdvice

        ''' <summary>
        ''' Receives a DataSet of candidate licenses. It is not part of ISpicyGUI, so callers need a
        ''' reference typed to this class.
        ''' </summary>
        Public MustOverride Function ChooseLicense(dsLicenses As DataSet) As Boolean

        ''' <summary>
        ''' Implemented by the generic subclass, which converts the TNduja's remaining TimeSpan into
        ''' whole days.
        ''' </summary>
        Public MustOverride ReadOnly Property LeftDays(byIntervalType As enNdujaIntervalType) As Integer Implements ISpicyGUI.LeftDays

        ''' <summary>
        ''' The shorter GenerateLeftDaysImage overloads forward here with an image size of 24 and an
        ''' empty resource name.
        ''' </summary>
        Public MustOverride Function GenerateLeftDaysImage(iLeftDays As Integer, colBackGround As Color, fntFont As Font, iImageSize As UShort, sResource As String) As Image

        Public Function GetLicenseValue(Of T)(byType As enNdujaValueType, objDefaultValue As T) As T Implements ISpicyGUI.GetLicenseValue
            ' Passes Nothing as the external license row, so overrides must treat a missing row as
            ' "use the current license".
            Return Me.GetLicenseValue(byType, objDefaultValue, Nothing)
        End Function

        ''' <summary>
        ''' The base version returns the caller's default for every value type. The generic subclass
        ''' overrides it to read from the TNduja and falls back here for types it does not handle.
        ''' </summary>
        Public Overridable Function GetLicenseValue(Of T)(byType As enNdujaValueType, objDefaultValue As T, rowLicenseExternal As DataRow) As T Implements ISpicyGUI.GetLicenseValue
            Return objDefaultValue
        End Function

        Protected Function SetLicenseValue(Of T)(byType As enNdujaValueType, objNewValue As T) As T
            Return Me.SetLicenseValue(byType, objNewValue, Nothing)
        End Function

        ''' <summary>
        ''' The base stores nothing. It returns whatever GetLicenseValue reports for the type, using
        ''' the new value as the default, so with no override the result is objNewValue itself.
        ''' </summary>
        Protected Overridable Function SetLicenseValue(Of T)(byType As enNdujaValueType, objNewValue As T, rowLicenseExternal As DataRow) As T
            Return Me.GetLicenseValue(byType, objNewValue, rowLicenseExternal)
        End Function

        ''' <summary>
        ''' Does not check for updates itself. It hooks the form's Load and FormClosing so a form
        ''' that implements IAutoUpdaterBaseListener is subscribed to the AutoUpdater while it is
        ''' open. Returns True once the hooks are attached. Returns False if the form or updater is
        ''' Nothing, or if attaching throws, in which case the error is logged. Calling it twice for
        ''' the same form attaches the hooks twice.
        ''' </summary>
        Public Overridable Function CheckUpdates(frm As Form) As Boolean Implements ISpicyGUI.CheckUpdates
            Dim boResult As Boolean = False
            Try
                If (frm IsNot Nothing AndAlso Me.AutoUpdater IsNot Nothing) Then
                    AddHandler frm.Load,
                        Sub(sender As Object, e As EventArgs)
                            ' AutoUpdater is checked again when the form loads, because the
                            ' protected setter may have replaced or cleared it after the hooks
                            ' were attached.
                            If (TypeOf frm Is IAutoUpdaterBaseListener AndAlso Me.AutoUpdater IsNot Nothing) Then
                                Dim IListener As IAutoUpdaterBaseListener = CType(frm, IAutoUpdaterBaseListener)
                                Me.AutoUpdater.Subscribe(IListener)
                            End If
                        End Sub

                    AddHandler frm.FormClosing,
                        Sub(sender As Object, e As FormClosingEventArgs)
                            ' Skips the cleanup if a handler that ran earlier has already
                            ' cancelled the close, so a form that stays open keeps its
                            ' subscription. Handlers attached after this one can still cancel
                            ' after the unsubscribe has happened.
                            If (Not e.Cancel AndAlso Me.AutoUpdater IsNot Nothing) Then
                                If (TypeOf frm Is IAutoUpdaterBaseListener) Then
                                    Dim IListener As IAutoUpdaterBaseListener = CType(frm, IAutoUpdaterBaseListener)
                                    Me.AutoUpdater.UnSubscribe(IListener)
                                End If

                                ' Only the form that the event manager holds as its owner form
                                ' triggers PauseDownload(True); closing any other form just
                                ' unsubscribes it.
                                If (frm Is App.BaseApp.Current.EventMan.OwnerForm) Then
                                    Me.AutoUpdater.PauseDownload(True)
                                End If
                            End If
                        End Sub

                    boResult = True
                End If

            Catch ex As Exception
                boResult = False
                App.BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.ERR_Error, ex)
            End Try

            Return boResult
        End Function

        ''' <summary>
        ''' Reuses the item, size and resource most recently stored by the three-argument overload.
        ''' If nothing of the expected tuple type is stored, it falls back to Nothing, 24 and an
        ''' empty resource, which stores nothing. In this class the four-parameter overload always
        ''' returns Integer.MinValue, so a non-default result needs an override.
        ''' </summary>
        Public Overridable Function RefreshToolStripItem() As Integer
            Dim objParam As Object = Me.Resource("RefreshToolStripItemParameters")
            If (objParam IsNot Nothing AndAlso TypeOf (objParam) Is Tuple(Of ToolStripItem, UShort, String)) Then
                Dim tupParams As Tuple(Of ToolStripItem, UShort, String) = CType(objParam, Tuple(Of ToolStripItem, UShort, String))
                Return RefreshToolStripItem(tupParams.Item1, tupParams.Item2, tupParams.Item3)
            Else
                Return RefreshToolStripItem(Nothing, 24, String.Empty)
            End If
        End Function

        Public Overridable Function RefreshToolStripItem(cItem As ToolStripItem) As Integer
            Return RefreshToolStripItem(cItem, 24, String.Empty)
        End Function

        Public Overridable Function RefreshToolStripItem(cItem As ToolStripItem, iImageSize As UShort) As Integer
            Return RefreshToolStripItem(cItem, iImageSize, String.Empty)
        End Function

        ''' <summary>
        ''' Remembers the item and its settings in the Resource store so a later parameterless call
        ''' refreshes the same item. A Nothing item leaves any previously stored parameters
        ''' unchanged.
        ''' </summary>
        Public Overridable Function RefreshToolStripItem(cItem As ToolStripItem, iImageSize As UShort, sResource As String) As Integer
            If (cItem IsNot Nothing) Then
                Dim tup As Tuple(Of ToolStripItem, UShort, String) = New Tuple(Of ToolStripItem, UShort, String)(cItem, iImageSize, sResource)
                Me.Resource("RefreshToolStripItemParameters") = tup
            End If

            Return Integer.MinValue
        End Function

        Public Overridable Function GenerateLeftDaysImage(iLeftDays As Integer, colBackGround As Color, fntFont As Font) As Image
            Return GenerateLeftDaysImage(iLeftDays, colBackGround, fntFont, 24, String.Empty)
        End Function

        Public Overridable Function GenerateLeftDaysImage(iLeftDays As Integer, colBackGround As Color, fntFont As Font, iImageSize As UShort) As Image
            Return GenerateLeftDaysImage(iLeftDays, colBackGround, fntFont, iImageSize, String.Empty)
        End Function

        <Obsolete("Non più supportato, da spostare in Nduja.Legacy.clBaseNdujaGUI")>
        Protected Overridable Sub OnNdujaActivationCompleted()
#Disable Warning
            ' WARNING: Il codice in questo metodo non verrà eseguito senza il loro gestore di eventi

            If (cEvents IsNot Nothing) AndAlso (Me.Events.Item("NdujaActivationCompleted") IsNot Nothing) Then
                RaiseEvent NdujaActivationCompleted(Me, EventArgs.Empty)
            End If
#Enable Warning
        End Sub

        <Obsolete("Non più supportato, da spostare in Nduja.Legacy.clBaseNdujaGUI")>
        Protected Overridable Sub OnCheckOnlineNdujaKeyStatusCompleted(byStatus As enNdujaKeyStatus)
#Disable Warning
            ' WARNING: Il codice in questo metodo non verrà eseguito senza il loro gestore di eventi

            If (cEvents IsNot Nothing) AndAlso (Me.Events.Item("CheckOnlineNdujaKeyStatusCompleted") IsNot Nothing) Then
                RaiseEvent CheckOnlineNdujaKeyStatusCompleted(Me, New EventArgs(Of enNdujaKeyStatus)(byStatus))
            End If
#Enable Warning
        End Sub

        ''' <summary>
        ''' Protected raise point for a plain text description. The public exception overload below
        ''' builds its text and then calls this one.
        ''' </summary>
        Protected Overridable Sub OnOperationChanged(sNewOperation As String)
#Disable Warning
            ' WARNING: Il codice in questo metodo non verrà eseguito senza il loro gestore di eventi

            If (cEvents IsNot Nothing) AndAlso (Me.Events.Item("OperationChanged") IsNot Nothing) Then
                RaiseEvent OperationChanged(Me, New EventArgs(Of String)(sNewOperation))
            End If
#Enable Warning
        End Sub

        ''' <summary>
        ''' A Nothing exception is ignored. Otherwise the exception is logged as an error, passed to
        ''' the event manager with code 88199, and reported to OperationChanged as "EX: " followed
        ''' by its message; for example, the message "Timeout" becomes "EX: Timeout".
        ''' </summary>
        Public Overridable Sub OnOperationChanged(exException As Exception)
            If (exException IsNot Nothing) Then
                App.BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.ERR_Error, exException)
                App.BaseApp.Current.EventMan.Generate(88199, exException)

                Me.OnOperationChanged("EX: " & exException.Message)
            End If
        End Sub

        Public Property DisplaySeverity As enGlobalLoggerSeverity Implements ISpicyGUI.DisplaySeverity
            Get
                Return Me.byDisplaySeverity
            End Get

            Set(value As enGlobalLoggerSeverity)
                Me.byDisplaySeverity = value
            End Set
        End Property

        ''' <summary>
        ''' The setter also updates the application-wide AutoUpdateServiceBlockedReason. Setting
        ''' True writes the localized demo message, and setting False clears the reason to empty,
        ''' even if something else had set it.
        ''' </summary>
        Public Overridable Property IsDemo As Boolean Implements ISpicyGUI.IsDemo
            Get
                Return Me.boDemo
            End Get
            Protected Set(value As Boolean)
                Me.boDemo = value
                If (Me.boDemo) Then
                    App.BaseApp.Current.AutoUpdateServiceBlockedReason = App.BaseApp.GetString("Aggiornamenti non disponibili per le licenze demo")
                Else
                    App.BaseApp.Current.AutoUpdateServiceBlockedReason = String.Empty
                End If
            End Set
        End Property

        Public Property AutoUpdater As absAutoUpdater Implements ISpicyGUI.AutoUpdater
            Get
                Return Me.cAutoUpdater
            End Get
            Protected Set(value As absAutoUpdater)
                Me.cAutoUpdater = value
            End Set
        End Property

        ''' <summary>
        ''' On first read, it gathers system information from clEventDumper, adds each configuration
        ''' entry under a prefixed key, and serializes the result to JSON. Later configuration
        ''' changes are not reflected while the cache is non-empty. Any exception, including Add
        ''' hitting a key that the dump already contains, is logged and yields an empty string, so
        ''' the next read tries again.
        ''' </summary>
        Public Overridable ReadOnly Property SystemInformationCache As String
            Get
                Try
                    If (String.IsNullOrEmpty(Me.sSystemInformationCache)) Then
                        Dim dicInformations As Dictionary(Of String, Object) = Nothing
                        Using dump As EventDumper.clEventDumper = New EventDumper.clEventDumper()
                            dicInformations = dump.GetSystemInformation()
                        End Using

                        ' Salvo le Configurazioni correnti
                        If (Me.dicConfiguration IsNot Nothing AndAlso Me.dicConfiguration.Count > 0) Then
                            For Each sKey As String In Me.dicConfiguration.Keys
                                ' For example, the configuration key "Server" is stored as
                                ' "BaseApp.Current.TasteSpicy.Configuration.Server", which keeps
                                ' configuration entries apart from the dumper's own keys.
                                Dim sNewKey As String = $"BaseApp.Current.TasteSpicy.Configuration.{sKey}"
                                dicInformations.Add(sNewKey, Me.Configuration(sKey))
                            Next
                        End If

                        Dim parameters As JSONParameters = New JSONParameters()
                        Me.sSystemInformationCache = JSON.Instance.ToJSON(dicInformations, parameters)
                    End If
                Catch ex As Exception
                    Me.sSystemInformationCache = String.Empty
                    App.BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.ERR_Error, ex)
                End Try

                Return Me.sSystemInformationCache
            End Get
        End Property

        ''' <summary>
        ''' Holds either the code passed to the constructor or, when that was empty, the current
        ''' product key; it cannot change afterwards.
        ''' </summary>
        Friend Overridable ReadOnly Property AuthenticationCode As String
            Get
                Return Me.sAuthenticationCode
            End Get
        End Property

#End Region

#Region "Constructors"

        Protected Sub New()
            ' An empty code makes the main constructor fall back to
            ' absNduja.GetCurrentProductKey().
            Me.New(String.Empty)
        End Sub

        ''' <summary>
        ''' The register and store link constants are set in the event manager only when an
        ''' application instance is current, so constructing without one just skips them. A Nothing
        ''' or empty code is replaced by the current product key.
        ''' </summary>
        Protected Sub New(sAuthenticationCodeNEW As String)
            ' Codice di autenticazione (per mantenere compatibilità con le versioni passate
            If (App.BaseApp.Current IsNot Nothing) Then
                App.BaseApp.Current.EventMan.Constants("Nduja.RegisterLink") = App.BaseApp.GetString("Nduja.RegisterLink")
                App.BaseApp.Current.EventMan.Constants("Nduja.StoreLink") = App.BaseApp.GetString("Nduja.StoreLink")
            End If

            ' Codice per l'autenticazione dell'utente
            Me.sAuthenticationCode = If(String.IsNullOrEmpty(sAuthenticationCodeNEW), absNduja.GetCurrentProductKey(), sAuthenticationCodeNEW)
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' TNduja must derive from absNduja and have a parameterless constructor, because this class
    ''' creates its own instance during construction instead of receiving one.
    ''' </summary>
    Public MustInherit Class absBaseSpicyGUI(Of TNduja As {New, absNduja}) : Inherits absBaseSpicyGUI : Implements ISpicyGUI(Of TNduja)

#Region "Private/Protected declarations"

        ''' <summary>
        ''' Assigned once in the constructor, before Init runs, and read through the Nduja property,
        ''' which has no setter.
        ''' </summary>
        Private cNduja As TNduja

#End Region

#Region "ISpicyGUI Members"

        ''' <summary>
        ''' Nduja object used to intercept validity events
        ''' </summary>
        ''' <returns></returns>
        Public ReadOnly Property Nduja As TNduja Implements ISpicyGUI(Of TNduja).Nduja
            Get
                Return cNduja
            End Get
        End Property

        ''' <summary>
        ''' Effettua il controllo della validità della chiave e ritorna i giorni rimanenti all'eventuale scadenza della stessa
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Default Public Overrides ReadOnly Property LeftDays(byIntervalType As enNdujaIntervalType) As Integer
            Get
                ' Recupero l'informazione sulla validità della chiave
                Dim tsLeftTimeSpan As TimeSpan = Me.Nduja.LeftTimeSpan(byIntervalType)

                ' Calcolo il valore che mi serve
                Dim iResult As Integer
                ' Converts the remaining span into whole days. Any zero or negative span gives 0,
                ' and TimeSpan.MaxValue maps to Integer.MaxValue rather than to its actual day
                ' count.
                If (tsLeftTimeSpan <= TimeSpan.Zero) Then
                    iResult = 0
                ElseIf (tsLeftTimeSpan = TimeSpan.MinValue) Then
                    iResult = Integer.MinValue
                ElseIf (tsLeftTimeSpan = TimeSpan.MaxValue) Then
                    iResult = Integer.MaxValue
                Else
                    ' Partial days round up; for example, 36 hours gives TotalDays 1.5 and a
                    ' result of 2, and one minute left still gives 1.
                    iResult = CInt(Math.Ceiling(tsLeftTimeSpan.TotalDays))
                End If

                Return iResult
            End Get
        End Property

        ''' <summary>
        ''' For a non-demo license with more than 60 days left before the activation-date limit, the
        ''' text describes the license's update period. With 60 days or fewer, it warns, worded by
        ''' whether the license has already expired and whether its type is "TIME". A demo gets an
        ''' activation prompt that includes the demo days remaining.
        ''' </summary>
        Public Overridable ReadOnly Property LicenseDetailedDescription As String Implements ISpicyGUI(Of TNduja).LicenseDetailedDescription
            Get
                Dim sResult As String = String.Empty

                If (Not Me.IsDemo) Then
                    ' Recupero la licenza vigente
                    Dim rowLicense As DataRow = Me.GetLicenseValue(Of DataRow)(enNdujaValueType.LicenseRow, Nothing)
                    If (rowLicense IsNot Nothing) Then
                        Dim iLeftDays As Integer = Me.LeftDays(enNdujaIntervalType.ActivationDate)
                        ' Any date type that GetLicenseValue does not answer comes back as the
                        ' Nothing default, which for DateTime is DateTime.MinValue, and would be
                        ' formatted as such.
                        Dim dataLicenseStartDate As DateTime = Me.GetLicenseValue(Of DateTime)(enNdujaValueType.LicenseStartDate, Nothing, rowLicense)
                        Dim dataLicenseEndDate As DateTime = Me.GetLicenseValue(Of DateTime)(enNdujaValueType.LicenseEndDate, Nothing, rowLicense)
                        Dim byLicenseType As String = Me.GetLicenseValue(Of String)(enNdujaValueType.LicenseType, String.Empty, rowLicense)

                        ' For example, 61 days left produces the informational text, while exactly
                        ' 60 days produces the warning text.
                        If (iLeftDays > 60) Then
                            Dim sDescription As String = Me.GetLicenseValue(Of String)(enNdujaValueType.LicenseDescription, String.Empty, rowLicense)

                            ' With no description, the generic "update license" wording is used.
                            ' Otherwise the description is inserted as the first placeholder.
                            If (String.IsNullOrEmpty(sDescription)) Then
                                ' La licenza è un aggiornamento : "Questa licenza di aggiornamento consente di scaricare ed installare tutti i futuri aggiornamenti del prodotto che saranno rilasciati da Jallavik dalla data <data inizio licenza> alla data <data fine licenza>"
                                sResult = App.BaseApp.GetStringFormat("Questa licenza di aggiornamento consente di scaricare ed installare tutti i futuri aggiornamenti del prodotto che saranno rilasciati da Jallavik dalla data {0} alla data {1}.", dataLicenseStartDate.ToShortDateString(), dataLicenseEndDate.ToShortDateString())
                            Else
                                sResult = App.BaseApp.GetStringFormat("Questa licenza {0} consente di scaricare ed installare tutti i futuri aggiornamenti del prodotto che saranno rilasciati da Jallavik dalla data {1} alla data {2}.", sDescription, dataLicenseStartDate.ToShortDateString(), dataLicenseEndDate.ToShortDateString())
                            End If

                        Else
                            Dim sResultWarning As String = String.Empty
                            Dim sResultActivationDate As String = String.Empty

                            ' Once the activation date has passed, the renew date decides whether
                            ' the text adds a renewal deadline.
                            If (iLeftDays <= 0) Then
                                If (Me.LeftDays(enNdujaIntervalType.RenewDate) <= 0) Then
                                    sResultActivationDate = App.BaseApp.GetStringFormat("{0} e non può essere rinnovata", dataLicenseEndDate.ToShortDateString())
                                Else
                                    Dim iGraceDays As Integer = Me.GetLicenseValue(Of Integer)(enNdujaValueType.LicenseGraceDays, 0, rowLicense)
                                    ' The renewal deadline is the end date plus the grace days;
                                    ' for example, 15 grace days gives a deadline 15 days after
                                    ' the license end date, and the default of 0 gives the end
                                    ' date itself.
                                    Dim dtRenewEndDate As DateTime = dataLicenseEndDate.AddDays(iGraceDays)
                                    sResultActivationDate = App.BaseApp.GetStringFormat("{0} ma può ancora essere rinnovata entro la data {1}", dataLicenseEndDate.ToShortDateString(), dtRenewEndDate.ToShortDateString())
                                End If

                                If (byLicenseType = "TIME") Then
                                    ' Licenza di tipo TIME
                                    sResultWarning = "La licenza Time è scaduta in data {0}."
                                Else
                                    sResultWarning = "La licenza di aggiornamento è scaduta in data {0}. Gli aggiornamenti automatici sono stati disabilitati."
                                End If
                            Else
                                ' Uses the singular phrase for exactly one day; for example, 7
                                ' gives "entro 7 giorni", which fills the {0} of the warning
                                ' template chosen next.
                                sResultActivationDate = If(iLeftDays = 1, App.BaseApp.GetString("entro 1 giorno"), App.BaseApp.GetStringFormat("entro {0} giorni", iLeftDays))

                                If (byLicenseType = "TIME") Then
                                    ' Licenza di tipo TIME
                                    sResultWarning = "La licenza Time sarà disabilitata {0}."
                                Else
                                    sResultWarning = "Gli aggiornamenti automatici saranno disabilitati {0}."
                                End If
                            End If

                            If (Not String.IsNullOrEmpty(sResultWarning)) Then
                                sResult = App.BaseApp.GetStringFormat(sResultWarning, sResultActivationDate)
                            End If

                        End If
                    Else
                        ' Reached when no license row is available, whether TNduja is Nothing or
                        ' it has no current license.
                        sResult = App.BaseApp.GetStringFormat("Impossibile verificare lo stato della licenza ({0})", "<not found>")
                    End If
                Else
                    ' User Interface
                    Dim iLeftDays As Integer = Me.LeftDays(enNdujaIntervalType.DemoDate)
                    Dim sResultActivationDate As String = String.Empty

                    ' Three cases: 5 days gives the plural phrase, 1 day gives the singular
                    ' phrase, and 0 or fewer gives the lowercased "Adesso".
                    If (iLeftDays >= 2) Then
                        sResultActivationDate = App.BaseApp.GetStringFormat("entro {0} giorni", iLeftDays)
                    ElseIf (iLeftDays = 1) Then
                        sResultActivationDate = App.BaseApp.GetString("entro 1 giorno")
                    Else
                        sResultActivationDate = App.BaseApp.GetString("Adesso").ToLowerInvariant()
                    End If

                    sResult = App.BaseApp.GetStringFormat("Attivare il prodotto {0} per poter continuare ad usare il software.", sResultActivationDate)
                End If

                Return sResult
            End Get
        End Property

        ''' <summary>
        ''' Answers value types from the TNduja. User id, access token and username come from the
        ''' AccessToken tuple as Integer, String and String, and a Nothing tuple leaves the default.
        ''' The demo dates are converted to local time. Unlisted types fall back to the base
        ''' default. DirectCast throws InvalidCastException when T does not match the stored type,
        ''' for example asking for NdujaUserId as Long.
        ''' </summary>
        Public Overrides Function GetLicenseValue(Of T)(byType As enNdujaValueType, objDefaultValue As T, rowLicenseExternal As DataRow) As T
            Dim objResult As T = objDefaultValue
            If (Me.Nduja IsNot Nothing) Then

                Select Case byType
                    Case enNdujaValueType.NdujaUserId,
                         enNdujaValueType.NdujaUserAccessToken,
                         enNdujaValueType.NdujaUserUsername

                        Dim objAccessToken As Tuple(Of Integer, String, String) = Me.Nduja.AccessToken
                        If (objAccessToken IsNot Nothing) Then
                            Select Case byType
                                Case enNdujaValueType.NdujaUserId
                                    objResult = DirectCast(CObj(objAccessToken.Item1), T)

                                Case enNdujaValueType.NdujaUserAccessToken
                                    objResult = DirectCast(CObj(objAccessToken.Item2), T)

                                Case enNdujaValueType.NdujaUserUsername
                                    objResult = DirectCast(CObj(objAccessToken.Item3), T)

                                Case Else
                                    objResult = MyBase.GetLicenseValue(byType, objDefaultValue, rowLicenseExternal)
                            End Select
                        End If

                    Case Else
                        Select Case byType
                            Case enNdujaValueType.LicenseRow
                                objResult = DirectCast(CObj(Me.Nduja.LicenseRow), T)

                            ' Building this value calls LicenseDetailedDescription, which itself
                            ' reads LicenseRow and the other license values back through this
                            ' method.
                            Case enNdujaValueType.LicenseDetailedDescription
                                objResult = DirectCast(CObj(Me.LicenseDetailedDescription), T)

                            Case enNdujaValueType.ProductCode
                                objResult = DirectCast(CObj(Me.Nduja.ProductCode), T)

                            Case enNdujaValueType.ProductBuildDate
                                objResult = DirectCast(CObj(Me.Nduja.ProductBuildDate), T)

                            Case enNdujaValueType.DemoStartDate
                                objResult = DirectCast(CObj(Me.Nduja.DemoStartDate.ToLocalTime()), T)

                            Case enNdujaValueType.DemoEndDate
                                objResult = DirectCast(CObj(Me.Nduja.DemoEndDate.ToLocalTime()), T)

                            Case enNdujaValueType.NdujaVersion
                                objResult = DirectCast(CObj(Me.Nduja.NdujaVersion), T)

                            Case enNdujaValueType.NdujaCurrentScope
                                objResult = DirectCast(CObj(Me.Nduja.CurrentScope), T)

                            Case Else
                                objResult = MyBase.GetLicenseValue(byType, objDefaultValue, rowLicenseExternal)
                        End Select
                End Select

            Else
                objResult = MyBase.GetLicenseValue(byType, objDefaultValue, rowLicenseExternal)
            End If

            Return objResult
        End Function

        ''' <summary>
        ''' Reads the current value first, with the new value as the default, and returns that. Only
        ''' NdujaCurrentScope is actually written to the TNduja; for example, changing the scope
        ''' from A to B returns A and leaves the TNduja on B. Other types go to the base, which
        ''' returns the same lookup again.
        ''' </summary>
        Protected Overrides Function SetLicenseValue(Of T)(byType As enNdujaValueType, objNewValue As T, rowLicenseExternal As DataRow) As T
            Dim objResult As T = objNewValue
            If (Me.Nduja IsNot Nothing) Then
                objResult = Me.GetLicenseValue(Of T)(byType, objNewValue, rowLicenseExternal)

                Select Case byType
                    Case enNdujaValueType.NdujaCurrentScope
                        Me.Nduja.CurrentScope = DirectCast(CObj(objNewValue), enNdujaScope)

                    Case Else
                        objResult = MyBase.SetLicenseValue(Of T)(byType, objNewValue, rowLicenseExternal)
                End Select

            Else
                objResult = MyBase.SetLicenseValue(Of T)(byType, objNewValue, rowLicenseExternal)
            End If

            Return objResult
        End Function

#End Region

#Region "Constructors"

        Protected Sub New()
            Me.New(String.Empty, String.Empty)
        End Sub

        Protected Sub New(sAuthenticationCodeNEW As String)
            Me.New(sAuthenticationCodeNEW, String.Empty)
        End Sub

        ''' <summary>
        ''' The base constructor runs first, so the authentication code and link constants are
        ''' already set before the TNduja is created.
        ''' </summary>
        Protected Sub New(sAuthenticationCodeNEW As String, sProductCodeFinaleNEW As String)
            MyBase.New(sAuthenticationCodeNEW)

            ' Nduja
            Me.cNduja = New TNduja()

            ' The handler is attached before Init, so an ExceptionThrown raised during
            ' initialization already reaches it.
            If (Me.NdujaExceptionThrownDelegate IsNot Nothing) Then
                ' Aggiungo la possibilità di gestire l'evento (esempio Chiusura Applicazione nel caso l'utente rifiuti la regstrazione della chiave demo)
                AddHandler Me.Nduja.ExceptionThrown, Me.NdujaExceptionThrownDelegate
            End If

            ' Inizializzo Nduja
            If (String.IsNullOrEmpty(sProductCodeFinaleNEW)) Then
                ' A Nothing or empty product code uses the parameterless Init; otherwise the code
                ' is passed to Init.
                Me.Nduja.Init()
            Else
                Me.Nduja.Init(sProductCodeFinaleNEW)
            End If
        End Sub

#End Region

    End Class

End Namespace
