' Fills a DropDownList combo box with locale entries from the LocalList table of the application's
' locale data set, and keeps the selected locale key (CI) in step with the selected item. Init
' must run before SelectedLocaleCI works: until then the getter returns Nothing and the setter
' only stores the value, which Init applies afterward. User selections flow through the internal
' SelectedIndexChanged handler into SelectedLocaleCI, whose setter raises PropertyChanged and then
' SelectedLocaleCIChanged. The Format and Parse handlers translate between a bound key and an item
' index.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Icons
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing


Namespace Jallavik.Framework.UI.ComboBoxes
	<ToolboxItem(True), ToolboxBitmap(GetType(ucComboBox), "ComboBMP.bmp")> _
	Public Class ucLocalListComboBox
		Inherits ucComboBox
		Implements INotifyPropertyChanged

#Region " Notifiche "

		''' <summary>
		''' Checks the event list first, so no argument object is built when nobody listens.
		''' </summary>
		Protected Overridable Sub OnPropertyChanged(ByVal sPropertyName As String)
			If Not Me.Events("PropertyChanged") Is Nothing Then
				Dim e As New PropertyChangedEventArgs(sPropertyName)
				RaiseEvent PropertyChanged(Me, e)
			End If
		End Sub
		''' <summary>
		''' Returns False and raises nothing when the new value equals the current one by the type's
		''' default comparer; otherwise it stores the value and raises PropertyChanged for
		''' propertyName.
		''' </summary>
		Protected Function SetField(Of T)(ByRef field As T, ByVal value As T, ByVal propertyName As String) As Boolean
			If EqualityComparer(Of T).Default.Equals(field, value) Then
				Return False
			End If

			field = value
			OnPropertyChanged(propertyName)
			Return True
		End Function

		''' <summary>
		''' Handlers live in the component's Events list under the "PropertyChanged" key, combined
		''' into one multicast delegate per key.
		''' </summary>
		Public Custom Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
			AddHandler(ByVal value As PropertyChangedEventHandler)
				Dim hExisting As PropertyChangedEventHandler = CType(Me.Events("PropertyChanged"), PropertyChangedEventHandler)
				If hExisting Is Nothing Then
					Me.Events.AddHandler("PropertyChanged", value)
				Else
					Me.Events("PropertyChanged") = [Delegate].Combine(hExisting, value)
				End If
			End AddHandler
			RemoveHandler(ByVal value As PropertyChangedEventHandler)
				Dim hExisting As PropertyChangedEventHandler = CType(Me.Events("PropertyChanged"), PropertyChangedEventHandler)
				If hExisting Is Nothing Then
					Me.Events.RemoveHandler("PropertyChanged", value)
				Else
					Me.Events("PropertyChanged") = [Delegate].Remove(hExisting, value)
				End If
			End RemoveHandler
			RaiseEvent(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
				Dim hEvent As PropertyChangedEventHandler = CType(Me.Events("PropertyChanged"), PropertyChangedEventHandler)
				If Not hEvent Is Nothing Then
					hEvent.Invoke(sender, e)
				End If
			End RaiseEvent
		End Event
#End Region

#Region " SelectedIndexChanged proprio "

		''' <summary>
		''' Mirrors the key into SelectedValue before listeners are notified.
		''' </summary>
		Protected Overridable Sub OnSelectedLocaleCIChanged()
			Me.SelectedValue = Me.SelectedLocaleCI

			If Not Me.Events("SelectedLocaleCIChanged") Is Nothing Then
				Dim e As System.EventArgs = New System.EventArgs
				RaiseEvent SelectedLocaleCIChanged(Me, e)
			End If
		End Sub

		Public Custom Event SelectedLocaleCIChanged As EventHandler(Of System.EventArgs)
			AddHandler(ByVal value As EventHandler(Of System.EventArgs))
				Dim hExisting As EventHandler(Of System.EventArgs) = CType(Me.Events("SelectedLocaleCIChanged"), EventHandler(Of System.EventArgs))
				If hExisting Is Nothing Then
					Me.Events.AddHandler("SelectedLocaleCIChanged", value)
				Else
					Me.Events("SelectedLocaleCIChanged") = [Delegate].Combine(hExisting, value)
				End If
			End AddHandler
			RemoveHandler(ByVal value As EventHandler(Of System.EventArgs))
				Dim hExisting As EventHandler(Of System.EventArgs) = CType(Me.Events("SelectedLocaleCIChanged"), EventHandler(Of System.EventArgs))
				If hExisting Is Nothing Then
					Me.Events.RemoveHandler("SelectedLocaleCIChanged", value)
				Else
					Me.Events("SelectedLocaleCIChanged") = [Delegate].Remove(hExisting, value)
				End If
			End RemoveHandler
			RaiseEvent(ByVal sender As Object, ByVal e As System.EventArgs)
				Dim hEvent As EventHandler(Of System.EventArgs) = CType(Me.Events("SelectedLocaleCIChanged"), EventHandler(Of System.EventArgs))
				If Not hEvent Is Nothing Then
					hEvent.Invoke(sender, e)
				End If
			End RaiseEvent
		End Event

#End Region

#Region " Proprieta'... "

		''' <summary>
		''' Filter and Sort go as-is to DataTable.Select in Init, so they use DataColumn expression
		''' and sort syntax and take effect only on the next Init; the attributes keep them off the
		''' property grid and out of designer code.
		''' </summary>
		<Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Public Property Filter() As String
		<Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Public Property Sort() As String
		''' <summary>
		''' Compatibility is matched as a substring of each row's Compatibility column;
		''' ShowDSExtendedValue shows the DSExtended column as text when that column exists.
		''' </summary>
		<Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Public Property Compatibility() As String
		<Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Public Property ShowDSExtendedValue() As Boolean
		''' <summary>
		''' Key of the selected locale; matching it against item keys ignores case because both
		''' sides are upper-cased invariantly.
		''' </summary>
		<Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Bindable(True, BindingDirection.TwoWay)> _
		Public Property SelectedLocaleCI() As String
			Get
				' Before Init the stored value is held back, so callers never read a key that is
				' not yet in the list.
				If Not boInit Then Return Nothing
				Return objSelectedLocaleCI
			End Get
			Set(ByVal value As String)
				If boInit Then
					'devo fare il manuale....
					RemoveHandler Me.SelectedIndexChanged, AddressOf ucLocalListComboBox_SelectedIndexChanged
					Try
						If value Is Nothing Then
							Me.SelectedIndex = -1
						Else
							' If no item key matches, the loop ends without touching
							' SelectedIndex, so the previous item stays selected while the new
							' value is still stored below.
							For i As Integer = 0 To Me.Items.Count - 1
								Dim itm As ImageComboBoxItem = Me.Items(i)
								If Not itm Is Nothing AndAlso TypeOf (itm) Is ImageComboBoxItem Then
									If itm.Key.ToString.ToUpperInvariant = value.ToString.ToUpperInvariant Then
										Me.SelectedIndex = i
										Exit For
									End If
								End If
							Next
						End If
					Catch ex As Exception
						'niente
					End Try
					AddHandler Me.SelectedIndexChanged, AddressOf ucLocalListComboBox_SelectedIndexChanged

					' Notifications fire only when the stored key actually changes; setting "IT"
					' twice raises the events once.
					If Me.SetField(Of String)(objSelectedLocaleCI, value, "SelectedLocaleCI") Then
						OnSelectedLocaleCIChanged()
					End If
				Else
					' Kept until Init, which re-applies it.
					objSelectedLocaleCI = value
				End If
			End Set
		End Property

#End Region

#Region " Funzioni... "

		''' <summary>
		''' Clears and rebuilds the items on every call and returns whether the control is
		''' initialised; if the LocalList table is absent nothing is loaded and the flag keeps its
		''' previous value, and an exception is logged and leaves it uninitialised.
		''' </summary>
		Public Overloads Function Init() As Boolean
			Try
				'pulisco
				Me.ComboBoxClear()

				'recupero la/il propertiescollection del gestionale
				If BaseApp.Current.LocaleDataSet.Tables.Contains("LocalList") Then

					Dim dtLocalList As DataTable
					dtLocalList = BaseApp.Current.LocaleDataSet.Tables("LocalList")

					Dim expr As String
					Dim sortOrder As String

					' A Nothing or empty Filter selects every row, and a Nothing or empty Sort
					' keeps table order.
					expr = Me.Filter
					sortOrder = Me.Sort
					' Use the Select method to find all rows matching the filter.
					Dim foundRows() As DataRow = dtLocalList.Select(expr, sortOrder)
					' With no matching rows the list stays empty, but the control still counts as
					' initialised.
					If Not foundRows Is Nothing AndAlso foundRows.Length > 0 Then
						'plus
						Dim boHasCompatibility As Boolean = dtLocalList.Columns.Contains("Compatibility") AndAlso Not String.IsNullOrEmpty(Me.Compatibility)
						Dim boHasResourceName As Boolean = dtLocalList.Columns.Contains("ResourceName")
						Dim boCanShowDSExtended As Boolean = dtLocalList.Columns.Contains("DSExtended") AndAlso Me.ShowDSExtendedValue

						'ora costruisco un array ImageComboBoxItem
						Dim i As Integer = 0
						' The array is sized to the row count so all items go in with one
						' AddRange.
						Dim lisccItems(foundRows.Length - 1) As ImageComboBoxItem
						' An image list set beforehand is kept; otherwise the 16x16 locale library
						' is used.
						If Me.ImageList Is Nothing Then Me.ImageList = absIconManager.Current.LibraryLocale(enIconSize.Size16x16)
						For Each row As DataRow In foundRows
							' Keys are stored upper-case, and a null CI gives an empty key.
							Dim strKey As String = If(row.IsNull("CI"), String.Empty, row("CI").ToString.ToUpperInvariant)
							Dim strDS As String = If(boCanShowDSExtended, row("DSExtended").ToString, row("DS").ToString)
							Dim boFit As Boolean = If(boHasCompatibility, row("Compatibility").ToString.Contains(Me.Compatibility), True)
							' Rows in a table with a ResourceName column supply their own image
							' key format.
							Dim strImageKey As String = If(boHasResourceName, row("ResourceName").ToString, "LocaleEx{0}")

							' Worked example: CI "it" with no ResourceName column gives key "IT"
							' and image key "LocaleExIT"; if Compatibility is set and the row's
							' Compatibility text lacks it, the key becomes "LocaleZZIT". A
							' ResourceName value also passes through String.Format, so any {0} in
							' it is replaced by the key.
							strImageKey = String.Format(If(boFit, strImageKey, "LocaleZZ{0}"), strKey)

							' A missing image gives index -1, so the item shows without an image.
							Dim index As Integer = If(Me.ImageList.Images.ContainsKey(strImageKey), Me.ImageList.Images.IndexOfKey(strImageKey), -1)
							Dim nit As ImageComboBoxItem
							nit = New ImageComboBoxItem(index, strDS, 1)
							nit.Key = strKey
							lisccItems(i) = nit
							i += 1
						Next
						Me.Items.AddRange(lisccItems)
					End If

					boInit = True

					' Re-applying the pending key selects its item; SetField then sees the same
					' value, so no change events are raised for it.
					If Not objSelectedLocaleCI Is Nothing Then
						Me.SelectedLocaleCI = objSelectedLocaleCI
					End If
				End If
			Catch ex As Exception
				boInit = False
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try

			Return boInit
		End Function

		''' <summary>
		''' Clears the selection when a binding reports an exception on completion.
		''' </summary>
		Public Overridable Sub proBindingCompleteLocale(ByVal sender As Object, ByVal e As System.Windows.Forms.BindingCompleteEventArgs)
			If e.BindingCompleteState = BindingCompleteState.Exception Then
				Me.SelectedIndex = -1
			End If
		End Sub
		''' <summary>
		''' Format handler for a binding: turns the bound locale key into the index of the item with
		''' the same key, ignoring case, or -1 when the value is Nothing or has no match; "it" with
		''' items "EN" and "IT" gives 1.
		''' </summary>
		Public Overridable Sub proFormatLocale(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
			Try
				If Not e.Value Is Nothing Then
					'cerco l'elemento in oggetto nella lista
					Dim enti As Integer = Me.Items.Count - 1
					Dim intIndex As Integer = -1

					For i As Integer = 0 To enti
						Dim itm As ImageComboBoxItem = Me.Items(i)
						If Not itm Is Nothing AndAlso TypeOf (itm) Is ImageComboBoxItem Then
							If itm.Key.ToString.ToUpperInvariant = e.Value.ToString.ToUpperInvariant Then
								intIndex = i
								Exit For
							End If
						End If
					Next
					e.Value = intIndex
				Else
					e.Value = -1
				End If
			Catch ex As Exception
				'niente
			End Try
		End Sub
		''' <summary>
		''' Parse handler, the reverse of proFormatLocale: an Integer index becomes that item's key,
		''' a negative index or a missing item becomes DBNull, and non-Integer values pass through
		''' unchanged.
		''' </summary>
		Public Overridable Sub proParseLocale(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
			Try
				If TypeOf (e.Value) Is Integer Then
					Dim iIndex As Integer = CType(e.Value, Integer)
					If iIndex >= 0 Then
						Dim itm As ImageComboBoxItem = ComboBoxGetElement(iIndex)

						If Not itm Is Nothing Then
							e.Value = itm.Key
						Else
							e.Value = DBNull.Value
						End If
					Else
						e.Value = DBNull.Value
					End If
				End If
			Catch ex As Exception
				'niente
			End Try
		End Sub

#End Region

#Region " Eventi interni di gestione... "

		''' <summary>
		''' Acts only once initialised; a cleared selection sets the key to Nothing.
		''' </summary>
		Private Sub ucLocalListComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
			If boInit Then
				If Me.SelectedIndex <> -1 AndAlso TypeOf (Me.Items(Me.SelectedIndex)) Is ImageComboBoxItem Then
					Dim itm As ImageComboBoxItem = Me.Items(Me.SelectedIndex)
					Me.SelectedLocaleCI = itm.Key.ToString
				Else
					Me.SelectedLocaleCI = Nothing
				End If
			End If
		End Sub

#End Region

#Region " Variabili di classe... "

		''' <summary>
		''' Holds the current key after Init and the pending key before it.
		''' </summary>
		Private objSelectedLocaleCI As Object
		''' <summary>
		''' Set by Init; gates the SelectedLocaleCI getter and setter and the index handler.
		''' </summary>
		Private boInit As Boolean = False

#End Region

		''' <summary>
		''' Wired here so user picks update SelectedLocaleCI; DropDownList limits input to listed
		''' items.
		''' </summary>
		Public Sub New()
			AddHandler Me.SelectedIndexChanged, AddressOf ucLocalListComboBox_SelectedIndexChanged
			Me.DropDownStyle = ComboBoxStyle.DropDownList
		End Sub

	End Class
End Namespace
