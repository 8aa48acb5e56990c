' Fills the ReportHeaderViewer table of a cemfuDataSet with the rows for the document Guid taken
' from command.KeyValue. Update runs only the helper's before and after hooks, and Execute only
' BeforeExecute, so neither method writes to the database.
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Datasets

''' <summary>
''' DataObject wrapper per la classe ReportHeaderViewer
''' NON aggiornabile
''' </summary>
<DataObjectAttribute("cemfu.sqlclient", "ReportHeaderViewer")>
Public Class doReportHeaderViewer
	Implements IDataObject(Of DataSet)

#Region "Required in all DataObject"

	Public Sub New()

		' Created here, so Companions never returns Nothing.
		p_Companions = New List(Of IDataObjectCompanion)

	End Sub

	Private p_Companions As List(Of IDataObjectCompanion)
	Public ReadOnly Property Companions As System.Collections.Generic.List(Of Jallavik.DataObjects.Library.Interfaces.IDataObjectCompanion) Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Companions
		Get
			Return p_Companions
		End Get
	End Property


	Private fFactoryParent As DataObjectFactory = Nothing

	Public Function Fill(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Fill

		Dim dts As cemfuDataSet = TryCast(ds, cemfuDataSet)

		' Fill depends on BeforeFill, but AfterFill runs either way and ds is returned.
		If (DataObjectHelper.BeforeFill(Me, dts, command)) Then

			' A Nothing KeyValue gives Guid.Empty. Any other value goes through ToString and must
			' parse as a Guid, or the constructor throws a FormatException.
			Dim gParentGUID As Guid = If(command.KeyValue Is Nothing, System.Guid.Empty, New Guid(command.KeyValue.ToString))

			Using dataDocument As New cemfuDataSetTableAdapters.ReportHeaderViewerTableAdapter

				' When load parameters are present, they set ClearBeforeFill and the adapter's
				' FillLoadOption.
				If command.LoadParameters(String.Empty) IsNot Nothing Then
					dataDocument.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
					dataDocument.GetAdapter().FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
				End If

				dataDocument.FillByDocGUID(dts.ReportHeaderViewer, gParentGUID)

			End Using

		End If

		DataObjectHelper.AfterFill(Me, ds, command)

		Return ds
	End Function ' Fill

	Public Function Update(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Update

		Dim dts As cemfuDataSet = TryCast(ds, cemfuDataSet)

		DataObjectHelper.BeforeUpdate(Me, dts, command)

		DataObjectHelper.AfterUpdate(Me, dts, command)

		Return ds
	End Function ' Update

	Public Function Execute(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Execute

		Dim dts As cemfuDataSet = TryCast(ds, cemfuDataSet)

		' When ds is not a cemfuDataSet, a new one is created and returned, so the caller can get
		' back a different object from the one it passed in.
		If dts Is Nothing Then
			dts = New cemfuDataSet
		End If

		If DataObjectHelper.BeforeExecute(Me, dts, command) Then
			Dim strCommand As String = command.Name.ToLower()
		End If

		Return dts

	End Function

	Public Property FactoryParent As DataObjectFactory Implements IDataObject(Of DataSet).FactoryParent
		Get
			Return fFactoryParent
		End Get
		Set(value As DataObjectFactory)
			fFactoryParent = value
		End Set
	End Property

	Private sDataObjectTable As String
	Public Property Table As String Implements IDataObject(Of DataSet).Table
		Get
			If String.IsNullOrEmpty(sDataObjectTable) Then
				sDataObjectTable = "ReportHeaderView"
			End If

			Return sDataObjectTable
		End Get
		Set(value As String)
			sDataObjectTable = value
		End Set
	End Property

#End Region

End Class
