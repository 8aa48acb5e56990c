' Dialog shown when an imported item is already in the database: it sets the incoming item's
' details beside the stored item's and asks the user how to resolve the clash. The constructor
' themes the form and loads the 48-pixel icon list. Init then fills both columns from two
' key/value dictionaries. Each radio handler records the choice and enables OK. Callers read
' UserFeedback and SkipWindows once the dialog is closed.
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.Core.Log
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.Framework.App
Imports Jallavik.Framework

Namespace Import
Public Class frmImportMessage
	Inherits Form
    Implements Global.Jallavik.Framework.App.IAppWinStyle

	Public Property UserFeedback As enUserFeedback
		Get
			Return iUserFeedBack
		End Get
		Set(ByVal value As enUserFeedback)
			' Assigning the value already held returns early, so the radios are left untouched.
			If (value = iUserFeedBack) Then Exit Property
			iUserFeedBack = value
			' Each radio's CheckedChanged handler writes the field again: CreateCopy, Overwrite,
			' OverwriteIfNewer or Skip.
			Select Case iUserFeedBack
				Case enUserFeedback.CreateCopy
                    opiCreateCopy.Checked = True

				Case enUserFeedback.Overwrite
                    opiOverwrite.Checked = True

				Case enUserFeedback.OverwriteIfNewer
                    opiOverwriteNew.Checked = True

				Case enUserFeedback.Skip
                    opiSkip.Checked = True

			End Select
		End Set
	End Property

	''' <summary>
	''' Reports only the state of the cheAlways check box; what skipping means is left to the
	''' caller.
	''' </summary>
	Public ReadOnly Property SkipWindows As Boolean
		Get
			Return cheAlways.Checked
		End Get
	End Property

	''' <summary>
	''' Both dictionaries are read by fixed keys. A missing key or a Nothing value shows a
	''' placeholder text or default picture instead of failing.
	''' </summary>
	Public Sub Init(ByVal dicExt As Dictionary(Of String, Object), ByVal dicDB As Dictionary(Of String, Object))
		' Any exception, such as a non-Image object under "Image" or an icon index out of range,
		' is logged and swallowed. Fields after the failing step keep their designer values.
		Try
			Dim temp As Object = Nothing
			If dicExt.TryGetValue("Table", temp) AndAlso (temp IsNot Nothing) Then
                labJunk.Text = BaseApp.GetStringFormat("{0} già presente nel database.", temp.ToString())
			Else
                labJunk.Text = BaseApp.GetString("Elemento già presente nel database.")
			End If
			' The window title repeats the conflict message built just above.
			Me.Text = labJunk.Text
			If dicExt.TryGetValue("CI", temp) AndAlso (temp IsNot Nothing) Then
				labExtCIValue.Text = temp.ToString
			Else
				labExtCIValue.Text = "<sconosciuto>"
			End If
			If dicExt.TryGetValue("dtCreazione", temp) AndAlso (temp IsNot Nothing) Then
				labExtdtCreazioneValue.Text = temp.ToString
			Else
				labExtdtCreazioneValue.Text = "<sconosciuta>"
			End If
			If dicExt.TryGetValue("dtModifica", temp) AndAlso (temp IsNot Nothing) Then
				labExtdtModificaValue.Text = temp.ToString
			Else
				labExtdtModificaValue.Text = "<sconosciuta>"
			End If
			' IconIndex wins over Image. IsNumeric also accepts numeric strings, so "3" becomes
			' CInt 3 and selects the fourth icon of il48.
			If dicExt.TryGetValue("IconIndex", temp) AndAlso IsNumeric(temp) Then
				picExt.Image = Me.il48.Images(CInt(temp))
			ElseIf dicExt.TryGetValue("Image", temp) AndAlso (temp IsNot Nothing) Then
				picExt.Image = CType(temp, Image)
			Else
                picExt.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrImports48
			End If
			' The database column has no IconIndex branch; only a supplied Image or the default
			' picture is used.
			If dicDB.TryGetValue("CI", temp) AndAlso (temp IsNot Nothing) Then
				labDBCIValue.Text = temp.ToString
			Else
				labDBCIValue.Text = "<sconosciuto>"
			End If
			If dicDB.TryGetValue("dtCreazione", temp) AndAlso (temp IsNot Nothing) Then
				labDBdtCreazioneValue.Text = temp.ToString
			Else
				labDBdtCreazioneValue.Text = "<sconosciuta>"
			End If
			If dicDB.TryGetValue("dtModifica", temp) AndAlso (temp IsNot Nothing) Then
				labDBdtModificaValue.Text = temp.ToString
			Else
				labDBdtModificaValue.Text = "<sconosciuta>"
			End If
			If dicDB.TryGetValue("Image", temp) AndAlso (temp IsNot Nothing) Then
				picDB.Image = CType(temp, Image)
			Else
                picDB.Image = Global.Jallavik.Macchine.Core.Resources.Resources.mnuFileRestoreDBs48
			End If
		Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
		End Try
	End Sub

	Private Sub opiSkip_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opiSkip.CheckedChanged
		' Every radio handler also enables OK, so a choice must exist before confirming.
		iUserFeedBack = enUserFeedback.Skip
		Me.buOk.Enabled = True
	End Sub

	Private Sub opiOverwrite_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opiOverwrite.CheckedChanged
		iUserFeedBack = enUserFeedback.Overwrite
		Me.buOk.Enabled = True
	End Sub

	Private Sub opiOverwriteNew_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opiOverwriteNew.CheckedChanged
		iUserFeedBack = enUserFeedback.OverwriteIfNewer
		Me.buOk.Enabled = True
	End Sub

	Private Sub opiCreateCopy_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opiCreateCopy.CheckedChanged
		iUserFeedBack = enUserFeedback.CreateCopy
		Me.buOk.Enabled = True
	End Sub

#Region " Private Closed Stuff "
	Private iUserFeedBack As enUserFeedback
    Private il48 As ImageList
#End Region

#Region " Constructor "
	Public Sub New()
		' Call the Windows Forms Designer.
		Me.InitializeComponent()
        ' In design mode the theme, font fix and icon library are skipped.
        If (BaseApp.DesignMode) Then Exit Sub

		' *****************************************************************************************
		' Initialize the application components.
		' *****************************************************************************************
		BaseApp.FixDefaultFont(Me.Controls)
        If (BaseApp.Current.ThemeMan IsNot Nothing) Then BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)

		Me.picIco.BackgroundImage = clGlobalLogger.SeverityPictureSize32(enGlobalLoggerSeverity.Warning)

		If (il48 Is Nothing) Then
			' Init reads icons from this list, so it is filled here before Init can run.
			il48 = absIconManager.Current.Library(enIconSize.Size48x48)
		End If
	End Sub
#End Region

    Public ReadOnly Property TitleControls As Control() Implements IAppWinStyle.TitleControls
        Get
            ' Exposes the title panel to the application's window styling.
            Return New Control() {Me.panTitolo}
        End Get
    End Property
End Class
End Namespace
