''' <summary>
''' What the two risk-assessment windows (frmDocVRVR1, frmDocVRVR2) share: the picture, signature and background-load
''' helpers of their card fields, written once in frmDocVRVR1.CardHelpers.vb, the rows they read and the members of each window
''' that they use.
''' </summary>
Public MustInherit Class frmDocVR
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc

    ' locali all'istanza
    Protected iErrorCodeIncrement As Integer = 0
    ''' <summary>
    ''' Protected, so the derived windows share this one dialog field. It stays Nothing until a
    ''' derived window assigns it.
    ''' </summary>
    Protected diaOpen As OpenFileDialog

    ''' <summary>
    ''' Backing field of SelectedVR1 (the next one backs SelectedVR2). Both start as Nothing and
    ''' change only through the protected setters, so outside code can read the rows but not replace
    ''' them.
    ''' </summary>
    Private rowSelectedVR1 As Jallavik.Macchine.Datasets.cemfuDataSet.docFTVRRow
    Private rowSelectedVR2 As Jallavik.Macchine.Datasets.cemfuDataSet.docFTVRRow

    ''' <summary>VR1 Proprietario</summary>
    <ComponentModel.Browsable(False), ComponentModel.Localizable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SelectedVR1 As Jallavik.Macchine.Datasets.cemfuDataSet.docFTVRRow
        Get
            Return rowSelectedVR1
        End Get
        Protected Set(ByVal value As Jallavik.Macchine.Datasets.cemfuDataSet.docFTVRRow)
            rowSelectedVR1 = value
        End Set
    End Property

    ''' <summary>VR2 = FTVR.Proprietario != 0</summary>
    <ComponentModel.Browsable(False), ComponentModel.Localizable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SelectedVR2 As Jallavik.Macchine.Datasets.cemfuDataSet.docFTVRRow
        Get
            Return rowSelectedVR2
        End Get
        Protected Set(ByVal value As Jallavik.Macchine.Datasets.cemfuDataSet.docFTVRRow)
            rowSelectedVR2 = value
        End Set
    End Property

    ''' <summary>
    ''' The class holds no value for these members. Each concrete window must implement all seven
    ''' before it can be built.
    ''' </summary>
    Public MustOverride Property FSProfile As Jallavik.Macchine.Core.Files.Sharing.clFileSharingProfile
    Public MustOverride ReadOnly Property PictureMaxSizeByte As Integer
    Protected MustOverride ReadOnly Property Blob As Jallavik.Framework.Core.clBLOBMan
    ''' <summary>
    ''' Indexed by a GUID and read-only, so a derived window answers per field and callers cannot
    ''' set counts through it.
    ''' </summary>
    Protected MustOverride ReadOnly Property ImagesCountForGuid(gGUIDField As Guid) As Integer
    Protected MustOverride ReadOnly Property BackGroundARDataObject As IDataObject(Of DataSet)
    Protected MustOverride ReadOnly Property BackGroundARFillCommand As Jallavik.DataObjects.Library.DataObjectCommand
    ''' <summary>
    ''' It has the sender and event-args shape of an event handler, so a derived window can attach
    ''' it with AddHandler.
    ''' </summary>
    Protected MustOverride Sub FSProfile_CredentialsRequired(sender As Object, e As Jallavik.Framework.UI.CredentialsRequiredEventArgs)

End Class
