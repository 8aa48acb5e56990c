' Loads a `kdbm_Task` into this control and refreshes the inner progress bar from
' `c_TaskDictionaryONE` each time the task changes. Loading by name looks the task up by key in
' the given context. A missing task is replaced by a new, unsaved instance.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data

Partial Class TaskProgressBarUserControl

	Private cTask As Data.kdbm_Task

	''' <summary>
	''' Uses the application's main context; the other overload lets a caller pass a context that is
	''' inside a transaction.
	''' </summary>
	Public Function c_load_Task(ByVal sName As String) As Boolean
		Return Me.c_load_Task(sName, BaseApp.Current.oMainContext)
	End Function

	''' <summary>
	''' Usato quando si usa una transazione
	''' </summary>
	''' <param name="sName"></param>
	''' <param name="oBaseContext"></param>
	''' <returns></returns>
	Public Function c_load_Task(ByVal sName As String, ByVal oBaseContext As Data.BaseContext) As Boolean

		Dim oTask As Data.kdbm_Task = oBaseContext.kdbm_Task.m_single_OtKey(sName)
		If oTask Is Nothing Then
			oTask = New Data.kdbm_Task()
			' Assigning through `pro_cTask` already reloads the bar, so the bar is refreshed twice
			' on this path.
			pro_cTask = oTask

			oTaskProgressBar.c_load_TasK(c_TaskDictionaryONE)
		Else
			Return Me.c_load_Task(oTask)
		End If

		Return True
	End Function

	Public Function c_load_Task(ByVal oTask As Data.kdbm_Task) As Boolean

		Dim BaseRegister As Jallavik.Framework.Data.Entities.BaseRegister

		With BaseApp.Current

			' The register is looked up under this control's cleaned class name and falls back to
			' the generic `kdbm_Task` type name. If neither is found, a message is shown, False is
			' returned and `cTask` is left unchanged.
			BaseRegister = .oMainContext.BaseRegister_ByTypeFullName(.EasyLib.c_CleanNameSpace(Me.c_ProgressBarClass.ToString), Me.c_NameETask)

			If BaseRegister Is Nothing Then
				BaseRegister = BaseApp.Current.oMainContext.BaseRegister_ByTypeFullName("Jallavik.Framework.Data.kdbm_Task", Me.c_NameETask)
			End If

			If BaseRegister Is Nothing Then
				System.Windows.Forms.MessageBox.Show("C'è stato un errore non si riesce a aprire il task.")
				Return False
			End If

			' cTask is taken from the oTask argument, and the field is set directly, so the bar
			' is reloaded explicitly below.
			cTask = oTask

			oTaskProgressBar.c_load_TasK(Me.c_TaskDictionaryONE)

			Return True

		End With

	End Function

	Public Property pro_cTask() As Data.kdbm_Task
		Get
			Return cTask
		End Get
		Set(ByVal value As Data.kdbm_Task)
			' Every assignment refreshes the bar, including assigning Nothing.
			cTask = value
			oTaskProgressBar.c_load_TasK(Me.c_TaskDictionaryONE)
		End Set
	End Property
End Class
