' Hosts a modal dialog that lets the user pick a picture file and prepares it for a report as two
' images: a 500 by 500 preview and a portrait A4-proportioned version. Menu and toolbar items come
' from layout keys and are routed through the custom ExecuteUICommand event to one handler, which
' opens files, edits the caption, closes the dialog or re-renders after a rotation or alignment
' change. Re-rendering always starts from the untouched source image kept in OriginalLayoutImage,
' so rotation and alignment act as absolute settings rather than piling up. The shared GetImage
' overloads show the dialog and wrap the form in a clReportPictureResult only when it closes with
' OK.
Imports System.ComponentModel
Imports BrightIdeasSoftware
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Bars
Imports Jallavik.Framework.UI.Menu

Namespace Reports

    ''' <summary>
    ''' Implements ISupportContextMenuClick so the items built by clContextMenuManager can send
    ''' their clicks back to this form through OnExecuteUICommand.
    ''' </summary>
    Public Class frmEditorPictures
        Implements ISupportContextMenuClick

#Region "Declarations"

        ''' <summary>
        ''' Set only by InitializeCommands when the bar layout has an item keyed "txtDescription";
        ''' while it is Nothing, the Description property reads as empty and ignores writes.
        ''' </summary>
        Private txtDescription As ToolStripPercentuageTextBox = Nothing

#End Region

#Region "Commands"

        ''' <summary>
        ''' Wraps the command name and value in cancellable args and raises ExecuteUICommand, but
        ''' only when at least one handler is stored under the "ExecuteUICommand" key.
        ''' </summary>
        Protected Function OnExecuteUICommand(sender As Object, sName As String, objValue As Object) As Boolean Implements ISupportContextMenuClick.OnExecuteUICommand
            Dim fCancel As Boolean = False
            If Me.Events("ExecuteUICommand") IsNot Nothing Then
                Dim E As ExecuteUICommandCancelEventArgs = New ExecuteUICommandCancelEventArgs(sName, objValue)
                RaiseEvent ExecuteUICommand(sender, E)
                ' The result is True only when handlers ran and left Cancel False; with no
                ' handlers, or with a cancelled command, the function returns False.
                fCancel = E.Cancel = False
            End If
            Return fCancel
        End Function

        ''' <summary>
        ''' Keeps its delegates in the form's Component.Events list under the string key
        ''' "ExecuteUICommand" rather than in a backing field, so every accessor must use that exact
        ''' key.
        ''' </summary>
        Public Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClick.ExecuteUICommand
            AddHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                Dim hExisting As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If hExisting Is Nothing Then
                    ' The first subscriber creates the entry in the list; later subscribers are
                    ' merged into the existing delegate by Delegate.Combine in the Else branch.
                    Me.Events.AddHandler("ExecuteUICommand", value)
                Else
                    Me.Events("ExecuteUICommand") = [Delegate].Combine(hExisting, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                Dim hExisting As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If hExisting Is Nothing Then
                    Me.Events.RemoveHandler("ExecuteUICommand", value)
                Else
                    Me.Events("ExecuteUICommand") = [Delegate].Remove(hExisting, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
                ' Reads the combined delegate again at raise time, so handlers added or removed
                ' after InitializeCommands are honoured, and nothing runs when the list is empty.
                Dim hExisting As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If hExisting IsNot Nothing Then
                    hExisting.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Layout key handed to clContextMenuManager.CreateItems for the menu strip; a derived form
        ''' can return an empty string to skip building the menu.
        ''' </summary>
        Public Overridable ReadOnly Property MenuLayout As String
            Get
                Return "PICEDITOR.MENU"
            End Get
        End Property

        Public Overridable ReadOnly Property BarLayout As String
            Get
                Return "PICEDITOR.BAR"
            End Get
        End Property

        ''' <summary>
        ''' Handles every command routed through ExecuteUICommand, matching on e.Name; names it does
        ''' not recognise are still marked as managed and end with Cancel False.
        ''' </summary>
        Private Sub frmEditorPictures_ExecuteUICommand(sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
            If e.Managed = False Then
                Dim fActionPerformed As Boolean = True
                Dim fDisplayWait As Boolean = False
                ' Marking the args as managed before dispatch stops any other handler that checks
                ' Managed from acting on the same command a second time.
                e.Managed = True
                If e.Name = "mnuFileOK" Then
                    DialogResult = System.Windows.Forms.DialogResult.OK
                ElseIf e.Name = "mnuFileCancel" Then
                    DialogResult = System.Windows.Forms.DialogResult.Cancel
                ElseIf e.Name = "mnuFileOpen" Then
                    If Not LoadPicture() Then
                        BaseApp.Current.EventMan.Display()
                    End If
                ElseIf e.Name = "txtDescription" Then
                    ' The toolbar text box reports its current text as e.Value, which is copied
                    ' back through Description.
                    Description = CStr(e.Value)
                ElseIf e.Name = "mnuEditDescription" Then
                    Description = frmGenericInputBox.ShowModal(BaseApp.GetString("Modifica didascalia"), _
                        BaseApp.GetString("Inserisci la didascalia da applicare all'immagine:"), _
                        BaseApp.GetString("Modifica didascalia"), _
                        Description, _
                        512)
                ElseIf e.Name = "mnuEditRotate" Then
                    ' e.Value carries the RotateFlipType as an integer; it replaces the previous
                    ' angle rather than adding to it.
                    RotationAngle = CType(CInt(e.Value), RotateFlipType)
                    ' Re-renders from the stored source image without opening the file dialog,
                    ' because LoadPicture skips the dialog whenever it is given an image.
                    If Not LoadPicture(OriginalLayoutImage) Then
                        fActionPerformed = False
                        fDisplayWait = True
                    End If
                ElseIf e.Name = "mnuEditAlignHorizontal" Then
                    AlignHorizontal = CType(CInt(e.Value), StringAlignment)
                    If Not LoadPicture(OriginalLayoutImage) Then
                        fActionPerformed = False
                        fDisplayWait = True
                    End If
                ElseIf e.Name = "mnuEditAlignVertical" Then
                    AlignVertical = CType(CInt(e.Value), StringAlignment)
                    If Not LoadPicture(OriginalLayoutImage) Then
                        fActionPerformed = False
                        fDisplayWait = True
                    End If
                End If
                ' Only a failed re-render after a rotate or align command cancels the command and
                ' shows the pending messages; a failed mnuFileOpen displays them itself but still
                ' leaves Cancel False.
                If fActionPerformed = False Then
                    e.Cancel = True
                    If fDisplayWait = True Then BaseApp.Current.EventMan.Display()
                Else
                    e.Cancel = False
                End If
            End If
        End Sub

        ''' <summary>
        ''' Unhooks both handlers, including itself, so the form keeps no subscriptions once it has
        ''' closed.
        ''' </summary>
        Private Sub frmEditorPictures_FormClosed_Commands(sender As Object, e As System.Windows.Forms.FormClosedEventArgs)
            RemoveHandler ExecuteUICommand, AddressOf frmEditorPictures_ExecuteUICommand
            RemoveHandler Me.FormClosed, AddressOf frmEditorPictures_FormClosed_Commands
        End Sub

        ''' <summary>
        ''' Runs only when at least one layout key is set; the handlers are attached before the
        ''' items are built, so clicks on the new items already have a handler to reach.
        ''' </summary>
        Private Sub InitializeCommands()
            If Not String.IsNullOrEmpty(MenuLayout) Or Not String.IsNullOrEmpty(BarLayout) Then
                Try
                    AddHandler ExecuteUICommand, AddressOf frmEditorPictures_ExecuteUICommand
                    AddHandler Me.FormClosed, AddressOf frmEditorPictures_FormClosed_Commands
                    Dim aItemsMenu() As System.Windows.Forms.ToolStripItem
                    If Not String.IsNullOrEmpty(MenuLayout) Then
                        aItemsMenu = clContextMenuManager.CreateItems(MenuLayout, Nothing, Me)
                    Else
                        aItemsMenu = Nothing
                    End If
                    Dim aItemsBar() As System.Windows.Forms.ToolStripItem
                    If Not String.IsNullOrEmpty(BarLayout) Then
                        aItemsBar = clContextMenuManager.CreateItems(BarLayout, Nothing, Me)
                    Else
                        aItemsBar = Nothing
                    End If
                    If aItemsMenu IsNot Nothing AndAlso aItemsMenu.Length > 0 Then
                        Me.barMenu.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(EasyRender.ApplicationUIElement.MenuStripCommon))
                        Me.barMenu.Items.AddRange(aItemsMenu)
                    End If
                    If aItemsBar IsNot Nothing AndAlso aItemsBar.Length > 0 Then
                        Me.barMain.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(EasyRender.ApplicationUIElement.ToolStripCommon))
                        Me.barMain.Items.AddRange(aItemsBar)
                        ' The description text box is found by its key among the generated toolbar
                        ' items; without that key, Description stays empty for the whole life of
                        ' the form.
                        If Me.barMain.Items.ContainsKey("txtDescription") Then
                            Me.txtDescription = CType(Me.barMain.Items(Me.barMain.Items.IndexOfKey("txtDescription")), ToolStripPercentuageTextBox)
                        End If
                    End If
                Catch exError As Exception
                    ' Clear
                    RemoveHandler ExecuteUICommand, AddressOf frmEditorPictures_ExecuteUICommand
                    RemoveHandler Me.FormClosed, AddressOf frmEditorPictures_FormClosed_Commands
                    ' Log
                    BaseApp.Current.GlobalLogger.Append(exError)
                End Try
            End If
        End Sub

#End Region

#Region "UI"

        ''' <summary>
        ''' Each overload forwards to GetImage(Form, clReportPictureConfig); a Nothing config is
        ''' replaced by a fresh clReportPictureConfig through the lazy InternalConfig getter.
        ''' </summary>
        Public Shared Function GetImage() As clReportPictureResult
            Dim cInternalConfig As clReportPictureConfig = Nothing
            Return GetImage(Nothing, cInternalConfig)
        End Function

        Public Shared Function GetImage(ByVal frmParent As System.Windows.Forms.Form) As clReportPictureResult
            Dim cInternalConfig As clReportPictureConfig = Nothing
            Return GetImage(frmParent, cInternalConfig)
        End Function

        Public Shared Function GetImage(ByVal sDescription As String) As clReportPictureResult
            ' Wraps the caption in a config, so it becomes the default description, which may
            ' contain {0} for the file name.
            Return GetImage(Nothing, New clReportPictureConfig With {.Description = sDescription})
        End Function

        Public Shared Function GetImage(ByVal frmParent As System.Windows.Forms.Form, ByVal sDescription As String) As clReportPictureResult
            Return GetImage(frmParent, New clReportPictureConfig With {.Description = sDescription})
        End Function

        ''' <summary>
        ''' Builds the editor, shows it modally (owned by frmParent when one is given) and returns a
        ''' result only for DialogResult.OK; Cancel and any exception both give Nothing, and
        ''' exceptions are logged.
        ''' </summary>
        Public Shared Function GetImage(ByVal frmParent As System.Windows.Forms.Form, ByVal cInternalConfig As clReportPictureConfig) As clReportPictureResult
            Dim objResult As clReportPictureResult = Nothing
            Try
                Dim frmEditor As frmEditorPictures = New frmEditorPictures(cInternalConfig)
                If If(frmParent Is Nothing, frmEditor.ShowDialog(), frmEditor.ShowDialog(frmParent)) = System.Windows.Forms.DialogResult.OK Then
                    objResult = New clReportPictureResult(frmEditor)
                End If
            Catch exError As Exception
                objResult = Nothing
                BaseApp.Current.GlobalLogger.Append(exError)
            End Try
            Return objResult
        End Function

#End Region

#Region "Config"

        ''' <summary>
        ''' Created in proInitControls outside design mode and reused, so each open starts from the
        ''' previously chosen file.
        ''' </summary>
        Private diaOpen As OpenFileDialog = Nothing
        Private imaSmallLayout As Image = Nothing
        Private imaLargeLayout As Image = Nothing
        Private bySmallLayout As Byte() = Nothing
        Private byLargeLayout As Byte() = Nothing
        Private sDetails As String = String.Empty
        Private sCRC32 As String = String.Empty
        ''' <summary>
        ''' The source image before any rotation or resizing; the rotate and align commands feed it
        ''' back into LoadPicture.
        ''' </summary>
        Private imaOriginalLayout As Image = Nothing
        ''' <summary>
        ''' Together with the two alignments, this is applied on each render of both layouts.
        ''' </summary>
        Private snRotationAngle As RotateFlipType = RotateFlipType.RotateNoneFlipNone
        Private iAlignHorizontal As StringAlignment = StringAlignment.Center
        Private iAlignVertical As StringAlignment = StringAlignment.Center
        Private sFileName As String = String.Empty
        Private cInternalConfig As clReportPictureConfig
        ''' <summary>
        ''' Created on first use through the Blob property; the same instance does the conversions,
        ''' computes CRC32 and fills FileStats.
        ''' </summary>
        Private cBlob As Core.clBLOBMan = Nothing

        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable Property SmallLayoutImage As Image
            Get
                Return imaSmallLayout
            End Get
            Protected Friend Set(value As Image)
                ' Reference comparison: assigning the same image object again skips the preview
                ' update and the JPEG conversion.
                If imaSmallLayout IsNot value Then
                    imaSmallLayout = value
                    If Framework.App.BaseApp.DesignMode = False Then
                        Me.picPreviewSmall.Image = imaSmallLayout
                        ' Keeps SmallLayout in step with the image as JPEG bytes, so the byte
                        ' array is only refreshed through this setter.
                        SmallLayout = Blob.ConvertToByte(imaSmallLayout, System.Drawing.Imaging.ImageFormat.Jpeg)
                    End If
                End If
            End Set
        End Property

        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable Property LargeLayoutImage As Image
            Get
                Return imaLargeLayout
            End Get
            Protected Friend Set(value As Image)
                If imaLargeLayout IsNot value Then
                    imaLargeLayout = value
                    If Framework.App.BaseApp.DesignMode = False Then
                        Me.picPreviewLarge.Image = imaLargeLayout
                        LargeLayout = Blob.ConvertToByte(imaLargeLayout, System.Drawing.Imaging.ImageFormat.Jpeg)
                        ' Read from Blob directly after converting the large image, so the
                        ' checksum belongs to that conversion; setting SmallLayoutImage afterwards
                        ' would not change it.
                        CRC32 = Blob.LastCRC32
                    End If
                End If
            End Set
        End Property

        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable Property SmallLayout As Byte()
            Get
                Return bySmallLayout
            End Get
            Protected Set(value As Byte())
                bySmallLayout = value
            End Set
        End Property

        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable Property LargeLayout As Byte()
            Get
                Return byLargeLayout
            End Get
            Protected Set(value As Byte())
                byLargeLayout = value
            End Set
        End Property

        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable Property Description As String
            Get
                ' Reads the toolbar text box rather than a field, so the value is whatever is
                ' currently typed there, and it is empty in design mode.
                If Framework.App.BaseApp.DesignMode = False AndAlso Me.txtDescription IsNot Nothing Then
                    Return Me.txtDescription.Text
                End If
                Return String.Empty
            End Get
            Protected Friend Set(value As String)
                ' Writes are dropped when the text box does not exist, which also applies to the
                ' defaults set in proLoadPictureDetails.
                If Framework.App.BaseApp.DesignMode = False AndAlso Me.txtDescription IsNot Nothing Then
                    Me.txtDescription.Text = value
                End If
            End Set
        End Property

        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable Property Details As String
            Get
                Return sDetails
            End Get
            Protected Friend Set(value As String)
                If sDetails <> value Then
                    sDetails = value
                End If
            End Set
        End Property

        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable Property CRC32 As String
            Get
                Return sCRC32
            End Get
            Protected Set(value As String)
                sCRC32 = value
            End Set
        End Property

        ''' <summary>
        ''' Assigned only at the end of LoadPicture, and left untouched when the user cancels the
        ''' file dialog.
        ''' </summary>
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable Property OriginalLayoutImage As Image
            Get
                Return imaOriginalLayout
            End Get
            Protected Friend Set(value As Image)
                imaOriginalLayout = value
            End Set
        End Property

        ''' <summary>
        ''' Applied to a fresh copy of OriginalLayoutImage on each render; RotateNoneFlipNone also
        ''' enables the automatic portrait rotation of the large image.
        ''' </summary>
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable Property RotationAngle As RotateFlipType
            Get
                Return snRotationAngle
            End Get
            Protected Friend Set(value As RotateFlipType)
                snRotationAngle = value
            End Set
        End Property

        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable Property AlignHorizontal As StringAlignment
            Get
                Return iAlignHorizontal
            End Get
            Set(value As StringAlignment)
                iAlignHorizontal = value
            End Set
        End Property

        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable Property AlignVertical As StringAlignment
            Get
                Return iAlignVertical
            End Get
            Set(value As StringAlignment)
                iAlignVertical = value
            End Set
        End Property

        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable Property FileName As String
            Get
                Return sFileName
            End Get
            Protected Friend Set(value As String)
                sFileName = value
            End Set
        End Property

#End Region

#Region "Data Layer"

        ''' <summary>
        ''' Passing Nothing makes LoadPicture ask the user for a file first.
        ''' </summary>
        Public Function LoadPicture() As Boolean
            Return LoadPicture(Nothing)
        End Function

        ''' <summary>
        ''' Renders the small and large layouts into temporaries and commits them to the properties
        ''' only in Finally. The return value comes from proLoadPictureDetails, so it is False on
        ''' cancel, on any exception, or when no image was obtained.
        ''' </summary>
        Public Function LoadPicture(imaSource As Image) As Boolean
            Dim fLoad As Boolean = False
            Dim imaSmallLayoutTemp As Image = Nothing
            Dim imaLargeLayoutTemp As Image = Nothing
            Dim fCancelled As Boolean = False
            Try
                ' A local copy of FileName is passed ByRef, so a cancelled dialog leaves FileName
                ' and the loaded picture as they were; imaSource then stays Nothing.
                If imaSource Is Nothing Then
                    Dim sFileNameTemp As String = FileName
                    imaSource = proChoosePictureFromFile(sFileNameTemp)
                    ' An empty name after the dialog means the user cancelled; this is the only
                    ' case where Finally keeps the previous images. When imaSource is supplied, it
                    ' stays False.
                    fCancelled = String.IsNullOrEmpty(sFileNameTemp)
                End If
                ' A chosen file that produced no image skips both renders, so Finally clears the
                ' previews and False is returned.
                If imaSource IsNot Nothing Then
                    ' Piccolo
                    If RotationAngle = RotateFlipType.RotateNoneFlipNone Then
                        imaSmallLayoutTemp = Blob.ResizeFixedSize(imaSource, 500, 500, Color.White, AlignHorizontal, AlignVertical)
                    Else
                        ' Rotating a copy keeps imaSource unrotated, because imaSource becomes
                        ' OriginalLayoutImage and later renders must start from the unrotated
                        ' image.
                        Dim bitPicture As Bitmap = New Bitmap(imaSource)
                        bitPicture.RotateFlip(RotationAngle)
                        imaSmallLayoutTemp = Blob.ResizeFixedSize(bitPicture, 500, 500, Color.White, AlignHorizontal, AlignVertical)
                        bitPicture.Dispose()
                    End If
                    ' Grande
                    fLoad = proLoadPictureDetails(FileName, imaLargeLayoutTemp, imaSource)
                End If
            Catch exError As Exception
                fLoad = False
                ' Clearing the temporaries makes Finally blank both previews and the source
                ' instead of keeping a half-finished render.
                imaSmallLayoutTemp = Nothing
                imaLargeLayoutTemp = Nothing
                imaSource = Nothing
                BaseApp.Current.GlobalLogger.Append(exError)
            Finally
                ' Order matters: the large image setter reads CRC32 from Blob straight after its
                ' own conversion.
                If Not fCancelled Then
                    SmallLayoutImage = imaSmallLayoutTemp
                    LargeLayoutImage = imaLargeLayoutTemp
                    OriginalLayoutImage = imaSource
                End If
            End Try
            Return fLoad
        End Function

#End Region

#Region "Custom"

        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Protected Overridable Property InternalConfig As clReportPictureConfig
            Get
                ' Lazily creates an empty config so callers that passed Nothing can still read
                ' InternalConfig.Description.
                If cInternalConfig Is Nothing Then
                    cInternalConfig = New clReportPictureConfig
                End If
                Return cInternalConfig
            End Get
            Set(value As clReportPictureConfig)
                cInternalConfig = value
            End Set
        End Property

        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Protected Overridable ReadOnly Property Blob As Core.clBLOBMan
            Get
                If cBlob Is Nothing Then
                    cBlob = New Core.clBLOBMan()
                End If
                Return cBlob
            End Get
        End Property

        ''' <summary>
        ''' Returns the loaded image and reports the chosen path through the ByRef argument; an
        ''' empty string on return signals cancellation, and FileName is left unchanged in that
        ''' case.
        ''' </summary>
        Protected Overridable Function proChoosePictureFromFile(ByRef sFileNameTemp As String) As Image
            Dim imaPicture As Image = Nothing
            ' Preselects the current file so the dialog reopens where the user left off.
            If String.IsNullOrEmpty(sFileNameTemp) = False Then diaOpen.FileName = sFileNameTemp
            If diaOpen.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                sFileNameTemp = diaOpen.FileName
            Else
                sFileNameTemp = String.Empty
            End If
            If String.IsNullOrEmpty(sFileNameTemp) = False Then
                imaPicture = Blob.ConvertToImage(sFileNameTemp, True)
                FileName = sFileNameTemp
                ' A new file resets the details and caption so that proLoadPictureDetails
                ' regenerates them; re-renders from the rotate and align commands skip this method
                ' and keep both.
                Details = String.Empty
                Description = String.Empty
            End If
            Return imaPicture
        End Function

        ''' <summary>
        ''' Produces the large layout into imaReport from a copy of the source and fills Details and
        ''' Description only where they are empty; apart from exceptions it always returns True.
        ''' </summary>
        Protected Overridable Function proLoadPictureDetails(ByVal sFileNameInternal As String, ByRef imaReport As Image, ByVal imaSource As Image) As Boolean
            Dim bitPicture As Bitmap = New Bitmap(imaSource)
            ' With no user rotation, a landscape image (width greater than height) is turned 90
            ' degrees so it fits the portrait page; a square or portrait image stays as it is.
            If RotationAngle = RotateFlipType.RotateNoneFlipNone Then
                If imaSource.Width > imaSource.Height Then
                    ' Orizzontale
                    bitPicture.RotateFlip(RotateFlipType.Rotate90FlipNone)
                End If
            Else
                ' Rotazione selezionata
                bitPicture.RotateFlip(RotationAngle)
            End If
            ' Height follows the A4 ratio 297:210 of the (possibly rotated) width. For example, a
            ' 1600x1200 source rotates to 1200x1600, and 1200*297/210 = 1697.14 gives 1697.
            Dim iImageHeight As Integer = CInt(bitPicture.Width * 297 / 210)
            imaReport = Blob.ResizeFixedSize(bitPicture, bitPicture.Width, iImageHeight, Color.White, AlignHorizontal, AlignVertical)
            bitPicture.Dispose()
            ' Dettagli se vuoto
            If String.IsNullOrEmpty(Details) Then Details = proGetFileInfoXML(sFileNameInternal)
            ' Descrizione se vuota
            If String.IsNullOrEmpty(Description) Then
                ' A default caption such as "Photo {0}" with C:\img\beach.jpg becomes "Photo
                ' beach"; a caption without {0} is used as it is.
                If InternalConfig.Description.Contains("{0}") Then
                    Description = String.Format(InternalConfig.Description, IO.Path.GetFileNameWithoutExtension(sFileNameInternal))
                Else
                    Description = InternalConfig.Description
                End If
            End If
            Return True
        End Function

        ''' <summary>
        ''' Fills Blob.FileStats for the file and returns it serialised through WriteString; an
        ''' empty name or any exception gives an empty string, and exceptions are logged.
        ''' </summary>
        Protected Overridable Function proGetFileInfoXML(ByVal sFileNameInternal As String) As String
            Dim sStats As String = String.Empty
            Try
                If String.IsNullOrEmpty(sFileNameInternal) = False Then
                    Blob.FileStats.SetFileInfo(sFileNameInternal)
                    ' Binding happens only when the STATS grid layout loaded in proInitControls;
                    ' otherwise the statistics are produced as text only.
                    If grdDetails.Enabled = True Then grdDetails.SetDataSource(Blob.FileStats, "STATS")
                    sStats = Blob.FileStats.WriteString()
                End If
            Catch exError As Exception
                sStats = String.Empty
                BaseApp.Current.GlobalLogger.Append(exError)
            End Try
            Return sStats
        End Function

        ''' <summary>
        ''' Opens the file dialog as soon as the form appears; a cancel or a failed load also
        ''' returns False and shows the pending application messages.
        ''' </summary>
        Private Sub frmEditorPictures_Shown(sender As Object, e As EventArgs) Handles Me.Shown
            If LoadPicture() = False Then
                BaseApp.Current.EventMan.Display()
            End If
        End Sub

        Protected Friend Sub New()
            Me.New(Nothing)
        End Sub

        ''' <summary>
        ''' The config is stored before InitializeComponent and proInitControls, so later reads of
        ''' InternalConfig see the caller's values.
        ''' </summary>
        Protected Friend Sub New(ByVal cInternalConfigNEW As clReportPictureConfig)
            cInternalConfig = cInternalConfigNEW
            ' This call is required by the Windows Form Designer.
            InitializeComponent()
            ' Add any initialization after the InitializeComponent() call.
            proInitControls()
        End Sub

        ''' <summary>
        ''' All runtime setup (file dialog, captions, grid layout, fonts, title and commands) is
        ''' skipped in design mode, so the designer never touches BaseApp.Current.
        ''' </summary>
        Protected Overridable Sub proInitControls()
            Me.SuspendLayout()
            Try
                ' Controllo
                If BaseApp.DesignMode = False Then
                    ' Control Init
                    Me.diaOpen = New OpenFileDialog
                    Me.diaOpen.Title = BaseApp.GetString("Scegli immagine da inserire nel report")
                    Me.diaOpen.Filter = BaseApp.Current.GetDialogFilter("PIC")
                    ' Textes
                    Me.P1.Text = BaseApp.GetString("Formato anteprima")
                    Me.P2.Text = BaseApp.GetString("Formato A4")
                    Me.P3.Text = BaseApp.GetString("Dettagli")
                    Me.Text = BaseApp.GetString("Editor immagini")
                    Me.grdDetails.EmptyListMsg = BaseApp.GetString("Nessuna informazione disponibile")
                    ' A missing "STATS" layout disables the grid, and proGetFileInfoXML checks
                    ' this before binding data to it.
                    If Me.grdDetails.LoadLayout("STATS") = False Then
                        Me.grdDetails.Enabled = False
                    End If
                    ' Change Font
                    BaseApp.FixDefaultFont(Me.Controls)
                    ' Window's title
                    Me.Text = Me.Text & " - " & BaseApp.Current.WindowsTitle
                    ' Add commands
                    Me.InitializeCommands()
                End If
            Catch exError As Exception
                BaseApp.Current.GlobalLogger.Append(exError)
            Finally
                ' Placed in Finally so layout always resumes, even when setup throws and the error
                ' is only logged.
                Me.ResumeLayout(False)
                Me.PerformLayout()
            End Try
        End Sub

#End Region

    End Class

End Namespace
