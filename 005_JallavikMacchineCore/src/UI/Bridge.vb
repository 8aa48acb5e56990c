#Region " Option Statements "

Option Explicit On
Option Strict Off
Option Infer Off

#End Region

#Region " Imports "

Imports System.ComponentModel
Imports System.Data.Common

Imports Aga.Controls.Tree

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Graphics
Imports Jallavik.Framework.Core.Log

Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Enums
Imports Jallavik.Framework.UI.App
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.HtmlRenderer
Imports Jallavik.Framework.UI.HtmlRenderer.Core.Entities

Imports Jallavik.Macchine.Core.Resources

#End Region

Namespace UI

#Region " Pig Summoner Class "

	''' <summary> Handles pigs. </summary>
	Public Class clPigSummoner : Implements IDisposable

		Private iMaxBottom As Integer
		Private iMaxRight As Integer

		Private rndEngine As New Random(Environment.TickCount)
		Private lisPigs As List(Of frmAnimatedForm) = Nothing

		Private Const SPEED_MIN As Integer = -5
		Private Const SPEED_MAX As Integer = +5

		''' <summary> Gets the <see cref="System.Timers.Timer"></see> used by this <see cref="clPigSummoner"></see> during an animation. </summary>
		Public ReadOnly Property AnimationTimer As System.Timers.Timer
			Get
				If (Me.cAnimationTimer Is Nothing) Then
					' 200 ms between animation steps.
					Me.cAnimationTimer = New System.Timers.Timer(200.0)
					' Elapsed is marshalled onto the main form's thread, the same thread that
					' creates and moves the pig forms.
					Me.cAnimationTimer.SynchronizingObject = clThreadSafeCalls.MainForm
					AddHandler Me.cAnimationTimer.Elapsed, AddressOf Me.cAnimationTimer_ElapsedEventHandler
				End If
				Return Me.cAnimationTimer
			End Get
		End Property
		Private cAnimationTimer As System.Timers.Timer

#Region " Public Methods "

		''' <summary> Summons a pig at a random location and with random speed.
		''' </summary>
		Public Function Summon() As Boolean
			' Both maximums are exclusive, so X is in 0..iMaxRight-1 and Y only in the upper half
			' of the tallest working area.
			Return Me.Summon(New Point(x:=Me.rndEngine.Next(minValue:=0, maxValue:=Me.iMaxRight),
									   y:=Me.rndEngine.Next(minValue:=0, maxValue:=Me.iMaxBottom \ 2)))
		End Function

		''' <summary> Summons a pig at the specific location with a random speed.
		''' </summary>
		Public Function Summon(ptLocation As Point) As Boolean
			' Random.Next excludes maxValue, so each axis gets -5..4 times 5, that is -25..20
			' pixels per tick. A 0 is possible and keeps the pig still on that axis.
			Return Me.Summon(ptLocation:=ptLocation,
							 ptSpeedIncrement:=New Point(x:=Me.rndEngine.Next(minValue:=SPEED_MIN, maxValue:=SPEED_MAX) * 5,
														 y:=Me.rndEngine.Next(minValue:=SPEED_MIN, maxValue:=SPEED_MAX) * 5))
		End Function

		''' <summary> Summons a pig at the specific location moving in the specified direction.
		''' </summary>
		Public Function Summon(ptLocation As Point, ptSpeedIncrement As Point) As Boolean
			Dim bReturn As Boolean = True
			Try
				Dim lisFrames As New List(Of Image) From {
					absIconManager.Current.GetSingleResourceImage("PigF001", enIconSize.Size256x256),
					absIconManager.Current.GetSingleResourceImage("PigF002", enIconSize.Size256x256)}
				' RotateFlip changes the images in place. The frames are mirrored only for a
				' rightward speed, so a zero X speed keeps them unflipped.
				If (ptSpeedIncrement.X > 0) Then
					For Each imgFramesLoop As Image In lisFrames
						imgFramesLoop.RotateFlip(RotateFlipType.RotateNoneFlipX)
					Next
				End If
				Dim fFormAnimatedNEW As New frmAnimatedForm(lisFrames)
				fFormAnimatedNEW.Icon = frmPig
				fFormAnimatedNEW.Location = ptLocation
				fFormAnimatedNEW.SpeedIncrement = ptSpeedIncrement
				fFormAnimatedNEW.Show()
				If (Me.lisPigs Is Nothing) Then
					Me.lisPigs = New List(Of frmAnimatedForm) From {fFormAnimatedNEW}
				Else
					Me.lisPigs.Add(fFormAnimatedNEW)
				End If
				' Tests the field, not the property, so the timer is created and started only by
				' the first successful summon; later pigs join the running timer.
				If (Me.cAnimationTimer Is Nothing) Then
					Me.AnimationTimer.Start()
				End If
			Catch ex As Exception
				bReturn = False
			Finally
				If (bReturn) Then
					' Only successful summons are logged; a failure is swallowed and shows only in
					' the False result.
					BaseApp.Current.GlobalLogger.AppendFormatLine("about:pigs",
																  enGlobalLoggerSeverity.Info,
																  "Summoned a pig at location {0},{1} with speed {2},{3}!",
																  {CStr(ptLocation.X),
																   CStr(ptLocation.Y),
																   CStr(ptSpeedIncrement.X),
																   CStr(ptSpeedIncrement.Y)})
				End If
			End Try
			Return bReturn
		End Function

#End Region

#Region " Private Event Callbacks for Timers "

		Private Sub cAnimationTimer_ElapsedEventHandler(sender As Object, e As System.Timers.ElapsedEventArgs)
			Dim bReturn As Boolean = True
			' The handler is detached while a tick runs and reattached only if the tick completes.
			' After any exception it stays detached, so every pig stops while the timer keeps
			' firing.
			RemoveHandler Me.cAnimationTimer.Elapsed, AddressOf Me.cAnimationTimer_ElapsedEventHandler
			Try
				If (Me.lisPigs IsNot Nothing AndAlso Me.lisPigs.Count > 0) Then
					Dim iLoopX As Integer, iLoopY As Integer
					For Each fAnimatedLoop As frmAnimatedForm In Me.lisPigs

						iLoopX = 0
						iLoopY = 0
						fAnimatedLoop.Walk()

						' Check against walls.
						If (fAnimatedLoop.Left <= 0) Then
							If (fAnimatedLoop.SpeedIncrement.X < 0) Then
								iLoopX += 1
							End If
						End If
						If (fAnimatedLoop.Right >= Me.iMaxRight) Then
							If (fAnimatedLoop.SpeedIncrement.X > 0) Then
								iLoopX += 1
							End If
						End If
						If (fAnimatedLoop.Top <= 0) Then
							If (fAnimatedLoop.SpeedIncrement.Y < 0) Then
								iLoopY += 1
							End If
						End If
						If (fAnimatedLoop.Bottom >= Me.iMaxBottom) Then
							If (fAnimatedLoop.SpeedIncrement.Y > 0) Then
								iLoopY += 1
							End If
						End If

						' Check for collisions against other pigs.
						If (iLoopX = 0 AndAlso iLoopY = 0) Then
							For Each fPigLoop As frmAnimatedForm In Me.lisPigs
								If (fPigLoop IsNot fAnimatedLoop) Then
									Dim bCollisionX As Boolean = False, bCollisionY As Boolean = False
									If (fAnimatedLoop.Left <= fPigLoop.Right AndAlso fAnimatedLoop.Left >= fPigLoop.Left) Then
										If (fAnimatedLoop.SpeedIncrement.X < 0) Then
											bCollisionX = True
										End If
									End If
									If (fAnimatedLoop.Right >= fPigLoop.Left AndAlso fAnimatedLoop.Right <= fPigLoop.Right) Then
										If (fAnimatedLoop.SpeedIncrement.X > 0) Then
											bCollisionX = True
										End If
									End If
									If (fAnimatedLoop.Top <= fPigLoop.Bottom AndAlso fAnimatedLoop.Top >= fPigLoop.Top) Then
										If (fAnimatedLoop.SpeedIncrement.Y < 0) Then
											bCollisionY = True
										End If
									End If
									If (fAnimatedLoop.Bottom >= fPigLoop.Top AndAlso fAnimatedLoop.Bottom <= fPigLoop.Bottom) Then
										If (fAnimatedLoop.SpeedIncrement.Y > 0) Then
											bCollisionY = True
										End If
									End If
									If (bCollisionX AndAlso bCollisionY) Then
										iLoopX += 1
										iLoopY += 1
										Exit For
									End If
								End If
							Next
						End If

						' Flipping
						If (iLoopX > 0) Then
							' Only a horizontal reversal mirrors the frames, so the sprite keeps
							' facing its direction of travel; a vertical reversal leaves the
							' images as they are.
							For Each imgFrameLoop As Image In fAnimatedLoop.Frames
								imgFrameLoop.RotateFlip(RotateFlipType.RotateNoneFlipX)
							Next
							fAnimatedLoop.SpeedIncrement = New Point(x:=fAnimatedLoop.SpeedIncrement.X * -1,
																	y:=fAnimatedLoop.SpeedIncrement.Y)
						End If
						If (iLoopY > 0) Then
							fAnimatedLoop.SpeedIncrement = New Point(x:=fAnimatedLoop.SpeedIncrement.X,
																	 y:=fAnimatedLoop.SpeedIncrement.Y * -1)
						End If
						fAnimatedLoop.NextFrame()
					Next
				End If
			Catch ex As Exception
				bReturn = False
			Finally
				If (bReturn) Then
					AddHandler Me.cAnimationTimer.Elapsed, AddressOf Me.cAnimationTimer_ElapsedEventHandler
				End If
			End Try
		End Sub

#End Region

#Region " Public IDisposable (Dispose Pattern) "

		''' <summary>
		''' The walls are the largest Right and Bottom over all working areas, with left and top
		''' fixed at 0. A screen placed left of or above the primary has negative coordinates and
		''' lies outside the walls.
		''' </summary>
		Public Sub New()
			For Each screenLoop As Screen In Screen.AllScreens
				If (screenLoop.WorkingArea.Bottom > Me.iMaxBottom) Then Me.iMaxBottom = screenLoop.WorkingArea.Bottom
				If (screenLoop.WorkingArea.Right > Me.iMaxRight) Then Me.iMaxRight = screenLoop.WorkingArea.Right
			Next
		End Sub

		Private disposedValue As Boolean = False		' To detect redundant calls

		' IDisposable
		Protected Overridable Sub Dispose(disposing As Boolean)
			If Not Me.disposedValue Then
				Try
					If (Me.cAnimationTimer IsNot Nothing) Then
						RemoveHandler Me.cAnimationTimer.Elapsed, AddressOf Me.cAnimationTimer_ElapsedEventHandler
						Me.cAnimationTimer.Stop()
						Me.cAnimationTimer = Nothing
					End If
					If (Me.lisPigs IsNot Nothing AndAlso Me.lisPigs.Count > 0) Then
						For Each fPigLoop As frmAnimatedForm In Me.lisPigs
							fPigLoop.Close()
						Next
						Me.lisPigs.Clear()
						Me.lisPigs = Nothing
					End If
				Catch ex As Exception
				End Try
			End If
			' Set even when cleanup threw, so later calls do nothing.
			Me.disposedValue = True
		End Sub

		Public Sub Dispose() Implements IDisposable.Dispose
			' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
			Dispose(True)
		End Sub

#End Region

	End Class

#End Region

End Namespace

Namespace UI.HtmlRenderer

	Public Class CEMHtmlRenderingHelper : Inherits BaseHtmlRenderingHelper
		
#Region " Event handlers for HTML generation "

		''' <inheritdoc />
		Public Overrides Sub OnImageLoad(sender As Object, e As HtmlImageLoadEventArgs)
			' The base helper gets the first chance; if it already handled the image, this mapping
			' is skipped.
			MyBase.OnImageLoad(sender, e)
			If (e.Handled) Then Return
			Dim imageSrc As Image = Nothing
			' Each image answers to its short name or to its "property:" qualified name. Any other
			' source leaves Handled unchanged.
			Select Case e.Src
				Case "Logo256", "property:Jallavik.Macchine.Core.Bridge.Logo256"
					imageSrc = CEM4v4s256
				Case "StatoCellaRWZ", "property:Jallavik.Macchine.Core.Bridge.StatoCellaRWZ"
					imageSrc = statoRWZs10
				Case "StatoCellaROZ", "property:Jallavik.Macchine.Core.Bridge.StatoCellaROZ"
					imageSrc = statoROZs10
				Case "StatoCellaZZR", "property:Jallavik.Macchine.Core.Bridge.StatoCellaZZR"
					imageSrc = statoZZRs10
				Case "StatoCellaZZX", "property:Jallavik.Macchine.Core.Bridge.StatoCellaZZX"
					imageSrc = statoZZXs10
			End Select
			If (imageSrc IsNot Nothing) Then
				e.Callback(imageSrc)
				e.Handled = True
			End If
		End Sub

#End Region

	End Class

End Namespace

Namespace UI.Tree

	''' <summary> Base instance dedicated to node conversion.
	''' </summary>
	Public Class BaseNodeConverter

		Private _factory As BaseNodeFactory = Nothing

		''' <summary> Gets the <see cref="BaseNodeFactory"></see> singleton used for this <see cref="BaseNodeConverter"></see>. </summary>
		Public ReadOnly Property Factory As BaseNodeFactory
			Get
				' Created on first access and reused for all later conversions.
				If (Me._factory Is Nothing) Then Me._factory = New BaseNodeFactory
				Return Me._factory
			End Get
		End Property

		''' <summary> <para>Gets or sets the name of the column, belonging to the source <see cref="DataTable"></see>, used for level resolution during conversions. </para>
		''' <para>If no value is set, this <see cref="BaseNodeConverter"></see> will not attempt to establish the level of <see cref="BaseNode">node</see>s, using the white-space prefix instead. </para></summary>
		''' <value>A <see cref="String"></see> value, holding the name of the column, or an empty string.</value>
		''' <returns>A <see cref="String"></see> value, indicating the name of the column, or an empty string if no value is set.</returns>
		Public Property ColumnLevel As String

		''' <summary> Converts the specified <paramref name="tableSource"></paramref>
		''' to a new <see cref="BaseNode"></see> instance with the given <paramref name="sGroupName"></paramref>
		''' , where each <see cref="DataRow"></see> is converted in its own <see cref="BaseNode"></see> instance. </summary>
		''' <param name="tableSource">The <see cref="DataTable"></see> source.</param>
		''' <param name="sGroupName">The group name to assign to the newly-created root <see cref="BaseNode"></see> instance.</param>
		''' <returns>A <see cref="BaseNode"></see> instance, or Nothing.</returns>
		Public Function FromDataTableToTree(tableSource As DataTable, sGroupName As String) As BaseNode
			' A null or empty table gives Nothing, not an empty root, while the other overload
			' returns its destination unchanged in that case.
			If (tableSource IsNot Nothing AndAlso tableSource.Rows.Count > 0) Then
				Dim nRoot As BaseNode = Me.Factory.Create(sGroupName, String.Empty)
				' Select() without a filter returns the table's current rows; their order alone
				' defines the hierarchy.
				Return Me.FromDataRowsToTree(nRootDestination:=nRoot, rowsSource:=tableSource.Select())
			End If
			Return Nothing
		End Function

		''' <summary> Converts the specified <paramref name="tableSource"></paramref>
		''' into the specified <paramref name="nRootDestination"></paramref> branch,
		''' where each <see cref="DataRow"></see> is converted in its own <see cref="BaseNode"></see> instance.
		''' </summary>
		''' <param name="nRootDestination">The <see cref="BaseNode"></see> to assign as parent.</param>
		''' <param name="tableSource">The <see cref="DataTable"></see> source holding the rows.</param>
		''' <returns>A <see cref="BaseNode"></see> instance, or Nothing.</returns>
		Public Function FromDataTableToTree(ByRef nRootDestination As BaseNode, tableSource As DataTable) As BaseNode
			If (tableSource IsNot Nothing AndAlso tableSource.Rows.Count > 0) Then
				Return Me.FromDataRowsToTree(nRootDestination:=nRootDestination, rowsSource:=tableSource.Select())
			End If
			Return nRootDestination
		End Function

		''' <summary> Converts each <see cref="DataRow"></see> in the specified <paramref name="rowsSource"></paramref> collection
		''' into the specified <paramref name="nRootDestination"></paramref> branch,
		''' where each <see cref="DataRow"></see> is converted in its own <see cref="BaseNode"></see> instance.
		''' </summary>
		''' <param name="nRootDestination">The <see cref="BaseNode"></see> to assign as parent.</param>
		''' <param name="rowsSource">The collection of <see cref="DataRow"></see>s.</param>
		''' <returns>A <see cref="BaseNode"></see> instance, or Nothing.</returns>
		Public Function FromDataRowsToTree(ByRef nRootDestination As BaseNode, rowsSource() As DataRow) As BaseNode
			If (nRootDestination IsNot Nothing AndAlso rowsSource IsNot Nothing AndAlso rowsSource.Length > 0) Then
				Dim stTrace As New Stack(Of Tuple(Of Integer, BaseNode))
				Dim tmContext As ITreeModel = nRootDestination.Model
				Dim dcColumnLevel As DataColumn = Nothing
				' Model events are suspended while rows are added and switched back on once every
				' row is placed.
				Dim tmeCurrent As Events.ITreeModelEventHelper = TryCast(tmContext, Events.ITreeModelEventHelper)
				If (tmeCurrent IsNot Nothing) Then
					tmeCurrent.SuspendEvents = True
				End If
				' The level column is looked up on the first row's table and then read from every
				' row, so all rows must share that schema and hold a value convertible to Integer.
				' If the name is empty or not found, indentation is used instead.
				If (Not String.IsNullOrEmpty(Me.ColumnLevel) AndAlso rowsSource(0).Table.Columns.Contains(Me.ColumnLevel)) Then
					dcColumnLevel = rowsSource(0).Table.Columns(Me.ColumnLevel)
				End If
				Try
				For Each rowLoop As DataRow In rowsSource
					' Rows for which the factory returns Nothing are skipped and leave the level
					' stack untouched.
					Dim nCurrentNODE As BaseNode = Me.Factory.Create(rowLoop.Table.TableName, nRootDestination.GroupName, rowLoop)
					If (nCurrentNODE IsNot Nothing) Then
						' Deduce node level.
						Dim iLevel As Integer = 0
						If (dcColumnLevel Is Nothing) Then
							' No level column set: use (removing empty chars).
							Dim sANSI As String = nCurrentNODE.Text
							If (Not String.IsNullOrEmpty(sANSI)) Then
								' The level is the index of the last leading blank, one less than
								' the number of leading spaces or tabs. A tab counts the same as a
								' space. "A" and " A" both give 0, "  A" gives 1, two tabs give 1,
								' and an all-blank "   " gives 2.
								For iLoop As Integer = 0 To sANSI.Length - 1
									Dim chrLoop As Char = sANSI(iLoop)
									If (Not chrLoop = " "c) And (Not chrLoop = ControlChars.Tab) Then Exit For
									iLevel = iLoop
								Next
							End If
							' The leading blanks only set the level; they are stripped from the
							' displayed text.
							If (sANSI IsNot Nothing) Then nCurrentNODE.Text = sANSI.Trim()
						Else
							' Use level column.
							iLevel = CInt(rowLoop(dcColumnLevel))
						End If
						Dim tUnit As New Tuple(Of Integer, BaseNode)(item1:=iLevel, item2:=nCurrentNODE)
						' Add a reference to the tree model.
						If (tmContext IsNot Nothing) Then
							nCurrentNODE.Model = tmContext
						End If
						Dim bAdded As Boolean = False
						' Pops until the top of the stack has a lower level, then adds the node
						' under it. An equal level makes a sibling, and an empty stack attaches
						' the node to the root. Levels 0,1,1,0,3 give A; B and C under A; D at the
						' root; E under D, because a jump of any size nests only one step deeper.
						Do
							If (stTrace.Count = 0) Then
								nRootDestination.AddChild(nCurrentNODE)
								stTrace.Push(tUnit)
								bAdded = True
							Else
								Dim tPeek As Tuple(Of Integer, BaseNode) = stTrace.Peek()
								If (tUnit.Item1 > tPeek.Item1) Then
									tPeek.Item2.AddChild(nCurrentNODE)
									stTrace.Push(tUnit)
									bAdded = True
								Else
									stTrace.Pop()
								End If
							End If
						Loop Until bAdded
					End If
				Next
				Finally
				If (tmeCurrent IsNot Nothing) Then
					tmeCurrent.SuspendEvents = False
				End If
				End Try
			End If
			Return nRootDestination
		End Function

		''' <summary> Converts the specified <paramref name="sSource"></paramref>
		''' to a new <see cref="BaseNode"></see> instance with the given <paramref name="sGroupName"></paramref>
		''' , where the whole-text is converted in its own <see cref="BaseNode"></see> instance. </summary>
		''' <param name="sSource">The <see cref="String"></see> source.</param>
		''' <param name="sGroupName">The group name to assign to the newly-created root <see cref="BaseNode"></see> instance.</param>
		''' <returns>A <see cref="BaseNode"></see> instance, or Nothing.</returns>
		Public Function FromStringToTree(sSource As String, sGroupName As String) As BaseNode
			' The root is created even when the source is empty.
			Dim nRoot As BaseNode = Me.Factory.Create(sGroupName, String.Empty)
			Return Me.FromStringToTree(nRootDestination:=nRoot, sSource:=sSource)
		End Function

		''' <summary> Converts the specified <paramref name="sSource"></paramref>
		''' into the specified <paramref name="nRootDestination"></paramref> branch,
		''' where each line is converted in its own <see cref="BaseNode"></see> instance.
		''' <para>NOTE: this helper method does not perform white-lines classification.</para>
		''' </summary>
		''' <param name="nRootDestination">The <see cref="BaseNode"></see> to assign as parent.</param>
		''' <param name="sSource">The String source.</param>
		''' <returns>A <see cref="BaseNode"></see> instance, or Nothing.</returns>
		Public Function FromStringToTree(ByRef nRootDestination As BaseNode, sSource As String) As BaseNode
			Return nRootDestination
		End Function

		''' <summary> Converts the specified <paramref name="nRootSource"></paramref>
		''' into a newly created <see cref="DataTable"></see> instance.
		''' </summary>
		''' <param name="tableDestination">The <see cref="DataTable"></see> destination.</param>
		''' <param name="nRootSource">The <see cref="BaseNode"></see> instance to convert from.</param>
		''' <returns>A <see cref="DataTable"></see> instance, or Nothing.</returns>
		Public Function FromTreeToDataTable(ByRef tableDestination As DataTable, nRootSource As BaseNode) As DataTable
			Return tableDestination
		End Function

		''' <summary> Converts the specified <paramref name="nRootSource"></paramref>
		''' into a newly created <see cref="String"></see> instance.
		''' </summary>
		''' <param name="nRootSource">The <see cref="BaseNode"></see> instance to convert from.</param>
		''' <returns>an <see cref="String"></see> instance, or Nothing.</returns>
		Public Function FromTreeToString(nRootSource As BaseNode) As String
			Return String.Empty
		End Function

	End Class

End Namespace

Namespace UI.Tree.Events

	''' <summary>Provides data for the PreviewCheckStateChanged
	''' and PreviewCheckStateGroupChanged events of the
	''' <see cref="ITreeModelEventHelper"></see> interface.</summary>
	''' <remarks>Notice Node might be Nothing if the event is raised for a Group.</remarks>
	Public Class BaseTreeModelDataCheckStateCancelEventArgs : Inherits BaseTreeModelDataCancelEventArgs

		''' <summary> Gets and sets the <see cref="CheckState"></see> of the <see cref="BaseTreeModelDataCheckStateCancelEventArgs.Node">node</see> tree-pane node. </summary>
		Public Overridable Property CheckState As CheckState
			Get
				' Six combined states fold into the three CheckState values; the enabled and
				' disabled variants of a state give the same value.
				If (Me.CheckStateEnableDisable = enEnableDisableCheckState.LockedCheckedImplicit) Or (Me.CheckStateEnableDisable = enEnableDisableCheckState.CheckedExplicit) Then
					Return System.Windows.Forms.CheckState.Checked
				ElseIf (Me.CheckStateEnableDisable = enEnableDisableCheckState.IndeterminateDisabled) Or (Me.CheckStateEnableDisable = enEnableDisableCheckState.Indeterminate) Then
					Return System.Windows.Forms.CheckState.Indeterminate
				Else
					Return System.Windows.Forms.CheckState.Unchecked
				End If
			End Get
			Set(value As CheckState)
				' The setter keeps the enabled or disabled half and replaces only the check part,
				' treating a negative current value as disabled. Any value other than Checked or
				' Indeterminate becomes the Unchecked variant.
				Dim enCurrent As enEnableDisableCheckState = Me.CheckStateEnableDisable
				Dim enValue As enEnableDisableCheckState = enCurrent
				If (enCurrent < 0) Then
					If (value = CheckState.Checked) Then
						enValue = enEnableDisableCheckState.LockedCheckedImplicit
					ElseIf (value = CheckState.Indeterminate) Then
						enValue = enEnableDisableCheckState.IndeterminateDisabled
					Else
						enValue = enEnableDisableCheckState.LockedUncheckedImplicit
					End If
				Else
					If (value = CheckState.Checked) Then
						enValue = enEnableDisableCheckState.CheckedExplicit
					ElseIf (value = CheckState.Indeterminate) Then
						enValue = enEnableDisableCheckState.Indeterminate
					Else
						enValue = enEnableDisableCheckState.UncheckedExplicit
					End If
				End If
				If (Not enValue = enCurrent) Then Me.CheckStateEnableDisable = enValue
			End Set
		End Property

		''' <summary>
		''' New arguments start enabled and unchecked.
		''' </summary>
		Private iCheckStateEnableDisable As enEnableDisableCheckState = enEnableDisableCheckState.UncheckedExplicit
		Public Overridable Property CheckStateEnableDisable As enEnableDisableCheckState
			Get
				Return Me.iCheckStateEnableDisable
			End Get
			Set(value As enEnableDisableCheckState)
				If (Not Me.iCheckStateEnableDisable = value) Then Me.iCheckStateEnableDisable = value
			End Set
		End Property

		Public Sub New()
			Me.New(nNodeNEW:=Nothing)
		End Sub

		Public Sub New(nNodeNEW As BaseNode)
			MyBase.New(nNodeNEW:=nNodeNEW)
		End Sub

	End Class

	''' <summary> Provides data for Editing a TreePathNode-property Column (in example). </summary>
	Public Class TreePathEditFieldCancelEventArgs : Inherits TreePathCancelEventArgs

		Private sPropertyName As String
		Public ReadOnly Property PropertyName As String
			Get
				Return Me.sPropertyName
			End Get
		End Property

		Private objValue As Object
		''' <summary>
		''' Writable, unlike PropertyName and Path, so a handler can replace the edited value.
		''' </summary>
		Public Property Value As Object
			Get
				Return Me.objValue
			End Get
			Set(value As Object)
				Me.objValue = value
			End Set
		End Property

		Public Sub New()
			Me.New(cPathNEW:=TreePath.Empty, sPropertyNameNEW:=String.Empty, objValueNEW:=Nothing)
		End Sub

		Public Sub New(cPathNEW As TreePath, sPropertyNameNEW As String)
			Me.New(cPathNEW:=cPathNEW, sPropertyNameNEW:=sPropertyNameNEW, objValueNEW:=Nothing)
		End Sub

		Public Sub New(cPathNEW As TreePath, sPropertyNameNEW As String, objValueNEW As Object)
			MyBase.New(cPathNEW:=cPathNEW)
			Me.sPropertyName = sPropertyNameNEW
			Me.objValue = objValueNEW
		End Sub

	End Class

	''' <summary>Provides data for instanced models events.</summary>
	''' <remarks>This class is intended for use by <see cref="ITreeModelEventHelper"></see> implementors-only!</remarks>
	Public Class BaseTreeModelDataCancelEventArgs : Inherits CancelEventArgs

		Private nNode As BaseNode
		Public Property Node As BaseNode
			Get
				Return Me.nNode
			End Get
			Protected Set(value As BaseNode)
				Me.nNode = value
			End Set
		End Property

#Region " Constructor "

		''' <summary> Inits a new instance. </summary>
		Public Sub New()
			Me.New(nNodeNEW:=Nothing)
		End Sub

		''' <summary> Inits a new instance. </summary>
		''' <param name="nNodeNEW">The <see cref="BaseNode" /> instance to associate.</param>
		Public Sub New(nNodeNEW As BaseNode)
			MyBase.New()
			Me.Node = nNodeNEW
		End Sub

#End Region

	End Class

	''' <summary>Provides data for the PreviewLoad
	''' and PostLoad events of the
	''' <see cref="ITreeModelEventHelper"></see> interface.</summary>
	''' <remarks>Notice Node might be Nothing if the event is raised for a Group.</remarks>
	Public Class BaseTreeModelDataLoadingCancelEventArgs : Inherits BaseTreeModelDataCancelEventArgs

		Private cDataReader As DbDataReader = Nothing
		Public Property DataReader As DbDataReader
			Get
				Return Me.cDataReader
			End Get
			Set(value As DbDataReader)
				Me.cDataReader = value
			End Set
		End Property

		Public Sub New()
			Me.New(nNodeNEW:=Nothing)
		End Sub

		Public Sub New(nNodeNEW As BaseNode)
			MyBase.New(nNodeNEW:=nNodeNEW)
		End Sub

	End Class

	''' <summary>Provides data for the PreviewDataSourceSync
	''' and PostDataSourceSync events of the
	''' <see cref="ITreeModelEventHelper"></see> interface.</summary>
	''' <remarks>Notice Node might be Nothing if the event is raised for a Group.</remarks>
	Public Class BaseTreeModelDataSyncingCancelEventArgs : Inherits BaseTreeModelDataCancelEventArgs

		Private rowsSourceRows() As DataRow = Nothing
		Public Property SourceRows As DataRow()
			Get
				Return Me.rowsSourceRows
			End Get
			Set(value As DataRow())
				Me.rowsSourceRows = value
			End Set
		End Property

		Public Sub New()
			Me.New(nNodeNEW:=Nothing)
		End Sub

		Public Sub New(nNodeNEW As BaseNode)
			MyBase.New(nNodeNEW:=nNodeNEW)
		End Sub

	End Class

	''' <summary> Provides the immutable <see cref="TreePathCancelEventArgs.Path"></see>
	''' to associated with the current <see cref="TreePathCancelEventArgs"></see> event. </summary>
	Public Class TreePathCancelEventArgs : Inherits CancelEventArgs

		Private cPath As TreePath
		Public ReadOnly Property Path As TreePath
			Get
				Return cPath
			End Get
		End Property

		Public Sub New()
			Me.New(cPathNEW:=TreePath.Empty)
		End Sub

		Public Sub New(cPathNEW As TreePath)
			MyBase.New()
			Me.cPath = cPathNEW
			Me.Cancel = False
		End Sub

	End Class

End Namespace
