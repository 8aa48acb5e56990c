' A drop-down combo box whose items come from the "LocalList" table of the application's locale
' data set. Each item carries an upper-cased CI key, a display text and an image picked from an
' image list. Init must run before selection works: until it succeeds, SelectedLocaleCI only
' stores the value and its getter returns Nothing, and Init re-applies any stored value after
' filling the list. The SelectedLocaleCI setter and the SelectedIndexChanged handler keep the
' selected item and the CI value in step, raising PropertyChanged and SelectedLocaleCIChanged when
' the value changes. Three public handlers with Binding Format, Parse and BindingComplete
' signatures convert between CI values and item indices.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports System.ComponentModel


Namespace Jallavik.Framework.UI.ComboBoxes


#Region " ucLocalListComboBox "


    ''' <summary>
    ''' LocalList ComboBox
    ''' </summary>
    <ToolboxItem(True), ToolboxBitmap(GetType(ucComboBox), "ComboBMP.bmp")>
    Public Class ucLocalListComboBox
        Inherits ucComboBox
        Implements INotifyPropertyChanged


#Region " Implements INotifyPropertyChanged "


        ''' <summary>
        ''' Raises only when at least one handler is registered under the "PropertyChanged" key of
        ''' the control's event list.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal sPropertyName As String)
            ' ATENCION las properties DEBEN tener el attribute Bindable(True) NonBrowsable NonSerialized
            If Me.Events.Item("PropertyChanged") IsNot Nothing Then
                Dim e As New PropertyChangedEventArgs(sPropertyName)
                RaiseEvent PropertyChanged(Me, e)
            End If
        End Sub

        ''' <summary>
        ''' Assigns and notifies only when the default equality comparer for T finds the values
        ''' different. It returns True in that case so callers can run their own change logic, and
        ''' False when the value was already equal.
        ''' </summary>
        Protected Function SetField(Of T)(ByRef field As T, value As T, propertyName As String) As Boolean

            If EqualityComparer(Of T).Default.Equals(field, value) Then Return False

            field = value
            OnPropertyChanged(propertyName)

            Return True
        End Function

        ''' <summary>
        ''' Shadows the base event and stores handlers in the control's Events list under
        ''' "PropertyChanged"; OnPropertyChanged checks the same key before raising.
        ''' </summary>
        Public Shadows Custom Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
            AddHandler(ByVal value As PropertyChangedEventHandler)
                Dim oHandler As PropertyChangedEventHandler = CType(Me.Events.Item("PropertyChanged"), PropertyChangedEventHandler)
                If oHandler Is Nothing Then
                    Me.Events.AddHandler("PropertyChanged", value)
                Else
                    Me.Events.Item("PropertyChanged") = [Delegate].Combine(oHandler, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As PropertyChangedEventHandler)
                Dim oHandler As PropertyChangedEventHandler = CType(Me.Events.Item("PropertyChanged"), PropertyChangedEventHandler)
                If oHandler Is Nothing Then
                    Me.Events.RemoveHandler("PropertyChanged", value)
                Else
                    Me.Events.Item("PropertyChanged") = [Delegate].Remove(oHandler, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
                Dim oHandler As PropertyChangedEventHandler = CType(Me.Events.Item("PropertyChanged"), PropertyChangedEventHandler)
                If oHandler IsNot Nothing Then
                    oHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event


#End Region


#Region " Constructor "

        ''' <summary>
        ''' Subscribes the handler that turns a user's selection into SelectedLocaleCI; the
        ''' SelectedLocaleCI setter temporarily detaches this same handler.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            AddHandler MyBase.SelectedIndexChanged, AddressOf Me.ucLocalListComboBox_SelectedIndexChanged

            ' Not item dataset lik
            Me.DropDownStyle = ComboBoxStyle.DropDownList

        End Sub


#End Region


#Region " Properties "

        ''' <summary>
        ''' Row filter expression passed to DataTable.Select by Init. Like Sort, Compatibility and
        ''' ShowDSExtendedValue, it is read only there, so a change shows after the next Init call.
        ''' </summary>
        <Browsable(False)> <Localizable(False)> <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
                Public Property Filter As String
            Get
                Return sFilter
            End Get
            Set(ByVal value As String)
                sFilter = value
            End Set
        End Property
        Private sFilter As String

        ''' <summary>
        ''' Sort order string passed together with Filter to DataTable.Select in Init.
        ''' </summary>
        <Browsable(False)> <Localizable(False)> <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property Sort As String
            Get
                Return sSort
            End Get
            Set(ByVal value As String)
                sSort = value
            End Set
        End Property
        Private sSort As String

        ''' <summary>
        ''' When non-empty, Init treats a row as compatible only if the row's Compatibility column
        ''' text contains this value; incompatible rows get the "LocaleZZ" image key.
        ''' </summary>
        <Browsable(False)> <Localizable(False)> <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property Compatibility As String
            Get
                Return sCompatibility
            End Get
            Set(ByVal value As String)
                sCompatibility = value
            End Set
        End Property
        Private sCompatibility As String
        ''' <summary>
        ''' Mostramos o no la propiedad DSExtended, 
        ''' en caso de ser true reemplazará la propiedad DS en la colleccion
        ''' de elementos del combo 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Browsable(False)> <Localizable(False)> <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property ShowDSExtendedValue As Boolean
            Get
                Return boShowDSExtendedValue
            End Get
            Set(ByVal value As Boolean)
                boShowDSExtendedValue = value
            End Set
        End Property
        Private boShowDSExtendedValue As Boolean

        ''' <summary>
        ''' Two-way bindable CI of the selected item; the getter returns Nothing until Init sets
        ''' boInit, even if a value was assigned earlier.
        ''' </summary>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Bindable(True, BindingDirection.TwoWay)> _
            Public Property SelectedLocaleCI As String
            Get
                If Not boInit Then Return Nothing
                Return objSelectedLocaleCI
            End Get
            Set(ByVal value As String)

                ' Before Init the value is only stored, and Init later assigns it back through
                ' this setter.
                If boInit Then
                    ' The handler is detached so that selecting an item here does not call back
                    ' into this setter through SelectedIndexChanged.
                    RemoveHandler MyBase.SelectedIndexChanged, AddressOf Me.ucLocalListComboBox_SelectedIndexChanged

                    Try

                        ' Nothing clears the selection. Otherwise the first item whose key matches
                        ' ignoring case is selected, so "de-de" selects an item keyed "DE-DE", and
                        ' no match leaves the current selection unchanged.
                        If value Is Nothing Then
                            MyBase.SelectedIndex = -1
                        Else
                            Dim iNum As Integer = (Me.Items.Count - 1)
                            For iCount As Integer = 0 To iNum 'reinit number
                                Dim o As ImageComboBoxItem = Me.Items.Item(iCount)
                                If Not o Is Nothing AndAlso TypeOf o Is ImageComboBoxItem Then
                                    If o.Key.ToString.ToUpperInvariant = value.ToString.ToUpperInvariant Then
                                        MyBase.SelectedIndex = iCount 'értéket értékül adunk, ezzel pedig beállítjuk ugyanazon érték kiválasztott listaelemet is
                                        Exit For
                                    End If
                                End If
                            Next iCount
                        End If

                    Catch ex As Exception
                    End Try
                    ' Reattached before SetField so later user selections are tracked again, even
                    ' if the search above threw.
                    AddHandler MyBase.SelectedIndexChanged, AddressOf Me.ucLocalListComboBox_SelectedIndexChanged

                    ' The stored value is the one passed in, not the matching item's key;
                    ' OnSelectedLocaleCIChanged runs only when it differs from the previous value.
                    If Me.SetField(objSelectedLocaleCI, value, "SelectedLocaleCI") Then OnSelectedLocaleCIChanged()

                Else
                    objSelectedLocaleCI = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Value remembered across Init calls; it is declared Object while the property exposes
        ''' String.
        ''' </summary>
        Private objSelectedLocaleCI As Object
        ''' <summary>
        ''' True only after Init has filled the list without an exception; it gates the getter, the
        ''' setter's selection logic and the SelectedIndexChanged handler.
        ''' </summary>
        Private boInit As Boolean = False
        ''' <summary>
        ''' Uses the same Events-list pattern as PropertyChanged, keyed "SelectedLocaleCIChanged".
        ''' </summary>
        Public Custom Event SelectedLocaleCIChanged As EventHandler(Of EventArgs)
            AddHandler(ByVal value As EventHandler(Of EventArgs))
                Dim oHandler As EventHandler(Of EventArgs) = CType(Me.Events.Item("SelectedLocaleCIChanged"), EventHandler(Of EventArgs))
                If oHandler Is Nothing Then
                    Me.Events.AddHandler("SelectedLocaleCIChanged", value)
                Else
                    Me.Events.Item("SelectedLocaleCIChanged") = [Delegate].Combine(oHandler, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of EventArgs))
                Dim oHandler As EventHandler(Of EventArgs) = CType(Me.Events.Item("SelectedLocaleCIChanged"), EventHandler(Of EventArgs))
                If oHandler Is Nothing Then
                    Me.Events.RemoveHandler("SelectedLocaleCIChanged", value)
                Else
                    Me.Events.Item("SelectedLocaleCIChanged") = [Delegate].Remove(oHandler, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
                Dim oHandler As EventHandler(Of EventArgs) = CType(Me.Events.Item("SelectedLocaleCIChanged"), EventHandler(Of EventArgs))
                If oHandler IsNot Nothing Then
                    oHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        ''' <summary>
        ''' Pushes the new CI into SelectedValue before notifying listeners, so they see the control
        ''' already updated.
        ''' </summary>
        Protected Overridable Sub OnSelectedLocaleCIChanged()
            Me.SelectedValue = Me.SelectedLocaleCI
            If Me.Events.Item("SelectedLocaleCIChanged") IsNot Nothing Then
                RaiseEvent SelectedLocaleCIChanged(Me, EventArgs.Empty)
            End If
        End Sub

#End Region


#Region " Methods "

        ''' <summary>
        ''' Rebuilds the items from the "LocalList" table and returns whether the control is
        ''' initialised.
        ''' </summary>
        Public Function Init() As Boolean
            Try
                ' Existing items are removed first, so calling Init again after changing Filter,
                ' Sort or Compatibility replaces the list.
                ComboBoxClear()

                ' When the table is absent nothing is added, and boInit keeps whatever value it
                ' had before this call.
                If BaseApp.Current.LocaleDataSet.Tables.Contains("LocalList") Then

                    Dim oDataTable As DataTable = BaseApp.Current.LocaleDataSet.Tables("LocalList")
                    ' Filter and Sort follow DataTable.Select syntax; the matching rows come back
                    ' in the order the sort expression gives.
                    Dim resDataRows As DataRow() = oDataTable.Select(Me.Filter, Me.Sort)

                    If resDataRows IsNot Nothing AndAlso resDataRows.Length > 0 Then

                        ' The compatibility test applies only when the column exists and the
                        ' Compatibility property is set; otherwise every row counts as compatible.
                        Dim boCheckCompatibility As Boolean = (oDataTable.Columns.Contains("Compatibility") AndAlso Not String.IsNullOrEmpty(Me.Compatibility))
                        Dim boUseResourceName As Boolean = oDataTable.Columns.Contains("ResourceName")
                        'Verificamos si la columna existe y si se quiere mostrar
                        Dim boUseDsExtended As Boolean = ((oDataTable.Columns.Contains("DSExtended")) AndAlso (Me.ShowDSExtendedValue))

                        Dim iNum As Integer = resDataRows.Length - 1
                        Dim iCount As Integer = 0
                        ' One slot per selected row, and every row fills exactly one slot, so the
                        ' array is full when AddRange runs.
                        Dim oArray(iNum) As ImageComboBoxItem
                        ' An image list assigned beforehand is kept; otherwise the 16x16 locale
                        ' library from the icon manager is used.
                        If Me.ImageList Is Nothing Then
                            Me.ImageList = Icons.absIconManager.Current.LibraryLocale(Icons.enIconSize.Size16x16)
                        End If
                        For Each row As DataRow In resDataRows

                            ' A null CI becomes an empty key. Keys are upper-cased here, which is
                            ' why the lookups elsewhere upper-case both sides.
                            Dim sCI As String = If(row.IsNull("CI"), String.Empty, row("CI").ToString.ToUpperInvariant)
                            Dim sDS As String = If(boUseDsExtended, row("DSExtended").ToString, row("DS").ToString)
                            Dim boCompatibilityOk As Boolean = If(boCheckCompatibility = True, row("Compatibility").ToString.Contains(Me.Compatibility), True)
                            Dim sResourceName As String = If(boUseResourceName, row("ResourceName").ToString, "LocaleEx{0}")
                            ' The image key is the chosen pattern filled with the CI. With no
                            ' ResourceName column, a compatible row with CI "DE" gets "LocaleExDE"
                            ' and an incompatible one gets "LocaleZZDE".
                            Dim sImageKey As String = String.Format(If(boCompatibilityOk = True, sResourceName, "LocaleZZ{0}"), sCI)
                            ' A key missing from the image list gives image index -1.
                            Dim iImageIndex As Integer = If(Me.ImageList.Images.ContainsKey(sImageKey), Me.ImageList.Images.IndexOfKey(sImageKey), -1)
                            Dim oNewItem As New ImageComboBoxItem(iImageIndex, sDS, 1)
                            oNewItem.Key = sCI
                            oArray(iCount) = oNewItem
                            iCount = iCount + 1
                        Next
                        Me.Items.AddRange(oArray)
                    End If
                    ' Set even when the filter matched no rows, leaving an empty but initialised
                    ' list.
                    Me.boInit = True

                    ' Re-applies a value stored before Init. Because it equals the stored field,
                    ' SetField reports no change, so the item is selected without raising
                    ' PropertyChanged or SelectedLocaleCIChanged.
                    If Me.objSelectedLocaleCI IsNot Nothing Then Me.SelectedLocaleCI = objSelectedLocaleCI
                End If

            Catch ex As Exception
                ' An exception is logged through the application's global logger and leaves the
                ' control uninitialised.
                Me.boInit = False
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return Me.boInit
        End Function

        Public Overridable Sub proBindingCompleteLocale(ByVal sender As Object, _
                                                  ByVal e As BindingCompleteEventArgs)
            ' Clears the selection when a binding reports an exception on completion.
            If e.BindingCompleteState = BindingCompleteState.Exception Then
                MyBase.SelectedIndex = -1
            End If
        End Sub

        ''' <summary>
        ''' Converts a bound CI value into the index of the item whose key matches ignoring case, or
        ''' -1 when the value is Nothing or no key matches. With keys "EN" and "FR", a value of "fr"
        ''' becomes 1. If an exception occurs, e.Value is left as it was.
        ''' </summary>
        Public Overridable Sub proFormatLocale(ByVal sender As Object, _
                                           ByVal e As ConvertEventArgs)
            Try
                If Not e.Value Is Nothing Then
                    Dim iNum As Integer = (Me.Items.Count - 1)
                    Dim iIndexFound As Integer = -1
                    For iCount As Integer = 0 To iNum 'reinit number
                        Dim o As ImageComboBoxItem = Me.Items.Item(iCount)
                        If Not o Is Nothing AndAlso TypeOf o Is ImageComboBoxItem Then
                            If o.Key.ToString.ToUpperInvariant = e.Value.ToString.ToUpperInvariant Then
                                iIndexFound = iCount
                                Exit For
                            End If
                        End If
                    Next iCount
                    e.Value = iIndexFound
                Else
                    e.Value = -1
                End If
            Catch ex As System.Exception
            End Try
        End Sub

        ''' <summary>
        ''' Reverse of proFormatLocale: an Integer index becomes the key of the item at that index,
        ''' while a negative index, or an index for which ComboBoxGetElement returns Nothing,
        ''' becomes DBNull. Values that are not Integer pass through unchanged.
        ''' </summary>
        Public Overridable Sub proParseLocale(ByVal sender As Object, _
                                ByVal e As ConvertEventArgs)
            Try
                If TypeOf e.Value Is Integer Then
                    Dim iValue As Integer = e.Value
                    If iValue >= 0 Then 'ha invalid, akkor -1
                        Dim oItem As ImageComboBoxItem = Me.ComboBoxGetElement(iValue)
                        If oItem IsNot Nothing Then
                            e.Value = oItem.Key
                        Else
                            e.Value = System.DBNull.Value
                        End If
                    Else
                        e.Value = System.DBNull.Value
                    End If
                End If
            Catch ex As System.Exception
            End Try
        End Sub

        ''' <summary>
        ''' Ignored until Init has run. Otherwise it mirrors the user's choice into
        ''' SelectedLocaleCI, whose setter re-selects the same item with this handler detached and
        ''' raises the change events if the key differs from the stored value; no selection yields
        ''' Nothing.
        ''' </summary>
        Private Sub ucLocalListComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            If Me.boInit Then
                If Me.SelectedIndex <> -1 AndAlso TypeOf Me.Items(Me.SelectedIndex) Is ImageComboBoxItem Then
                    Dim oItem As ImageComboBoxItem = Me.Items(Me.SelectedIndex)
                    Me.SelectedLocaleCI = oItem.Key.ToString
                Else
                    Me.SelectedLocaleCI = Nothing
                End If
            End If
        End Sub

#End Region


    End Class


#End Region


End Namespace
