' A user control that shows a preview image and a file-statistics grid, and exposes two link
' labels whose clicks go out as UI commands. Link clicks pass through labPreview_LinkClicked into
' OnExecuteUICommand, which raises ExecuteUICommand, but only while EnableControls is True. The
' statistics grid is built in the constructor only outside design mode, so FileStats fills, shows
' or hides it only when it exists. Subscribers are kept in the control's Events list under one
' string key.
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.App
Imports Jallavik.Framework

Namespace UI.Controls
Public Class ucRisorsaAllegataDettagliEditor
    Inherits System.Windows.Forms.UserControl
    Implements ISupportContextMenuClick

    ''' <summary>
    ''' Key under which ExecuteUICommand subscribers are stored in the control's Events list; the
    ''' add, remove and raise accessors must all use this same key.
    ''' </summary>
    Const EVENT_EX_UI_CMD = "ExecuteUICommand"
    ''' <summary>
    ''' Custom accessors keep the delegate chain in Me.Events rather than in a field, and Shadows
    ''' hides any ExecuteUICommand member inherited from the base control.
    ''' </summary>
    Public Shadows Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClick.ExecuteUICommand
        AddHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            ' The first subscriber goes in through Events.AddHandler; later ones are merged with
            ' Delegate.Combine, so all of them run in the order they were added.
            Dim handler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events(EVENT_EX_UI_CMD), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If handler Is Nothing Then
                Me.Events.AddHandler(EVENT_EX_UI_CMD, value)
            Else
                Me.Events(EVENT_EX_UI_CMD) = CType([Delegate].Combine(handler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End AddHandler

        RemoveHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            ' If nothing is stored yet, Events.RemoveHandler is called on an empty entry;
            ' otherwise Delegate.Remove drops the last occurrence of value from the chain.
            Dim handler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events(EVENT_EX_UI_CMD), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If handler Is Nothing Then
                Me.Events.RemoveHandler(EVENT_EX_UI_CMD, value)
            Else
                Me.Events(EVENT_EX_UI_CMD) = CType([Delegate].Remove(handler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End RemoveHandler

        RaiseEvent(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
            ' Handlers run synchronously on the caller's thread and share one args object, so a
            ' later handler sees any Cancel set by an earlier one.
            Dim handler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events(EVENT_EX_UI_CMD), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Returns True only when at least one handler is registered and Cancel is still False after
    ''' all of them; it returns False both with no subscribers and with a cancelling one.
    ''' </summary>
    Protected Shadows Function OnExecuteUICommand(sender As Object, sName As String, objValue As Object) As Boolean Implements ISupportContextMenuClick.OnExecuteUICommand
        Dim cancel As Boolean = False
        If Not Me.Events(EVENT_EX_UI_CMD) Is Nothing Then
            Dim e As ExecuteUICommandCancelEventArgs = New ExecuteUICommandCancelEventArgs(sName, objValue)
            RaiseEvent ExecuteUICommand(sender, e)
            cancel = Not e.Cancel
        End If
        Return cancel
    End Function

#Region "Proprietà"
    ''' <summary>
    ''' Starts True, so the link labels are enabled and clickable until a caller turns them off.
    ''' </summary>
    Dim boEnableControls As Boolean = True
    Dim imaAnteprima As System.Drawing.Image = Nothing
    Dim cFileStats As clFileStats = Nothing
    Dim grdStats As ucDataListView
    Public Property EnableControls As Boolean
        Get
            Return boEnableControls
        End Get
        Set(ByVal Value As Boolean)
            ' Labels are touched only on a real change, so setting the same value twice does
            ' nothing.
            If boEnableControls <> Value Then
                boEnableControls = Value
                labPreviewDefault.Enabled = Value
                labPreviewCustom.Enabled = Value
            End If
        End Set
    End Property
    Public Property Anteprima As System.Drawing.Image
        Get
            Return imaAnteprima
        End Get
        Set(value As System.Drawing.Image)
            imaAnteprima = value
            Me.picPreview.Image = imaAnteprima
            If imaAnteprima IsNot Nothing Then
                ' Width and height are tested against the 128 px box: an image larger in either is
                ' zoomed, a smaller one is shown centered at its own size. Setting Nothing leaves the last
                ' SizeMode in place.
                If imaAnteprima.Width > picPreview.Width OrElse imaAnteprima.Height > picPreview.Height Then
                    picPreview.SizeMode = PictureBoxSizeMode.Zoom
                Else
                    picPreview.SizeMode = PictureBoxSizeMode.CenterImage
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter writes to the grid only when it exists; in design mode the value is just stored.
    ''' </summary>
    Public Property FileStats As clFileStats
        Get
            Return cFileStats
        End Get

        Set(value As clFileStats)
            If grdStats IsNot Nothing Then

                If value IsNot Nothing Then
                    grdStats.DataMember = "STATS"
                    grdStats.DataSource = value
                    ' cFileStats still holds the previous value here, so the "stats" layout loads
                    ' only when going from Nothing to an object, e.g. on the first assignment, or
                    ' again after FileStats was set to Nothing.
                    If cFileStats Is Nothing Then
                        grdStats.LoadLayout("stats")
                    End If
                    grdStats.Visible = True
                Else
                    ' Passing Nothing hides the grid but leaves its last DataSource bound.
                    grdStats.Visible = False
                End If
            End If
            ' Stored last, after the grid update, so the Nothing check above sees the old value.
            cFileStats = value
        End Set
    End Property

    ''' <summary>
    ''' Both link labels share this handler; the clicked label's Name becomes the command name and
    ''' its Tag the command value, and the result of OnExecuteUICommand is not used.
    ''' </summary>
    Private Sub labPreview_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labPreviewCustom.LinkClicked, labPreviewDefault.LinkClicked
        If EnableControls Then
            Dim lab As Control = sender
            OnExecuteUICommand(sender, lab.Name, lab.Tag)
        End If

    End Sub
#End Region

    Public Sub New()
        InitializeComponent()
        ' The grid is created in code, not by the designer, and only at run time, which is why
        ' grdStats can be Nothing.
        If Not BaseApp.DesignMode Then
            grdStats = New ucDataListView()
            grdStats.BeginInit()
            grdStats.Name = "grdPro"
            grdStats.AllowWordWrap = False
            grdStats.BindingSourceFilter = Nothing
            grdStats.BorderStyle = System.Windows.Forms.BorderStyle.None
            grdStats.ColumnCheckVisible = False
            grdStats.ColumnIconVisible = False
            grdStats.ColumnRadioVisible = False
            grdStats.DataMember = Nothing
            grdStats.DataSource = Nothing
            grdStats.Dock = System.Windows.Forms.DockStyle.Fill
            grdStats.FullRowSelect = True
            grdStats.GridLines = False
            grdStats.HideSelection = False
            grdStats.MultiSelect = False
            grdStats.Name = "grdPro"
            grdStats.Overlay = Nothing
            grdStats.OwnerDraw = True
            grdStats.PrimaryKeyName = "GUID"
            grdStats.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
            grdStats.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
            grdStats.ShowCommandMenuOnRightClick = True
            grdStats.TableLayout = String.Empty
            grdStats.TintSortColumn = True
            grdStats.UseCompatibleStateImageBehavior = False
            grdStats.UseCustomSelectionColors = True
            grdStats.UseFiltering = True
            grdStats.View = System.Windows.Forms.View.Details
            grdStats.ColumnCheckVisible = False
            grdStats.ColumnRadioVisible = False
            grdStats.ColumnIconVisible = False
            ' Added to panGrid between BeginInit and EndInit, so the docked grid finishes
            ' initialising as a child of its panel.
            panGrid.Controls.Add(grdStats)
            grdStats.EndInit()
            ' Runs after the grid is added so the font fix also covers the grid's panel.
            BaseApp.FixDefaultFont(Me.Controls)
        End If

    End Sub


End Class
End Namespace
