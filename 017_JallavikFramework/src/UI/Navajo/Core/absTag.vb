' Base for a tree of markup tags rendered as indented text. Each tag follows its parent chain both
' for Level, which sets indentation, and for Source, the root's shared builder. Constructing a tag
' with a parent writes its start tag into Source and Dispose writes its end tag, so creation and
' disposal order must follow nesting. ToString renders a tag and its Tags collection independently
' of Source and caches the text, while the collection's events keep parent links and the cache
' consistent.
Imports System.Text

Namespace Jallavik.Framework.UI.Navajo.Core
Public MustInherit Class absTag : Implements INavajoTag, IDisposable

#Region " Variables "
	''' <summary>
	''' Cached rendering. String.Empty means not yet rendered, so any change that clears it forces
	''' ToString to rebuild.
	''' </summary>
	Protected sToString As String = String.Empty
	Private cAttributes As clNavajoTagAttributeCollection
	Private cTags As clNavajoTagCollection
	Private cParentTag As INavajoTag
#End Region
#Region " Events Handlers "
	''' <summary>
	''' Adopting a child clears the cached text. A child built with this tag as parent is accepted; one
	''' that already has another parent is rejected, so a tag belongs to one tree only.
	''' </summary>
	Private Sub Tags_eTagAdded(ByVal sender As Object, ByVal e As EventArgs(Of INavajoTag))
		Me.ClearCachedText()
		If Not e.Value Is Nothing Then
			If Not e.Value.ParentTag Is Nothing AndAlso Not e.Value.ParentTag Is Me Then
				Throw New Exception("This tag has already a parent tag")
			End If
			e.Value.ParentTag = Me
		End If
	End Sub
	Private Sub Tags_eTagRemoved(ByVal sender As Object, ByVal e As EventArgs(Of INavajoTag))
		Me.ClearCachedText()
		If Not e.Value Is Nothing Then
			e.Value.ParentTag = Nothing
		End If
	End Sub
	''' <summary>
	''' Text added to the collection is also written to the shared Source at once, indented one
	''' level deeper than this tag.
	''' </summary>
	Private Sub Tags_eTextAppended(ByVal sender As Object, ByVal e As EventArgs(Of String))
		Me.ClearCachedText()
		Me.proAppend(Me.Source, e.Value)
	End Sub
	''' <summary>
	''' Clears the cached text of this tag and of every ancestor.
	''' </summary>
	Private Sub ClearCachedText()
		Dim cTag As INavajoTag = Me
		While Not cTag Is Nothing
			' Non-absTag ancestors have no cache to clear, but the walk still continues through
			' their parents.
			If TypeOf cTag Is absTag Then
				DirectCast(cTag, absTag).sToString = String.Empty
			End If
			cTag = cTag.ParentTag
		End While
	End Sub
#End Region
#Region "Constructors and destructors"
	Sub New(ByRef cParentTagNEW As INavajoTag)
		Me.New(cParentTagNEW, Nothing)
	End Sub
	''' <summary>
	''' ParentTag is set directly rather than through the parent's Tags collection, so the eTagAdded
	''' check does not run for it. Name is MustOverride and is read here, so a derived Name must not
	''' depend on fields set by the derived constructor.
	''' </summary>
	Sub New(ByRef cParentTagNEW As INavajoTag, ByVal cAttributesNEW As clNavajoTagAttribute())
		Me.ParentTag = cParentTagNEW
		Me.cTags = New clNavajoTagCollection
		AddHandler Me.cTags.eTagAdded, AddressOf Me.Tags_eTagAdded
		AddHandler Me.cTags.eTagRemoved, AddressOf Me.Tags_eTagRemoved
		AddHandler Me.cTags.eTextAppended, AddressOf Me.Tags_eTextAppended
		'============
		Me.cAttributes = New clNavajoTagAttributeCollection
		If Not cAttributesNEW Is Nothing Then
			For Each item As clNavajoTagAttribute In cAttributesNEW
				Me.cAttributes.Add(item)
			Next
		End If
		'==============
		If Not Me.Source Is Nothing AndAlso Not String.IsNullOrEmpty(Me.Name) Then
			Me.proAppendTagStart(Me.Source)
		End If
	End Sub
	Private disposedValue As Boolean ' rileva chiamate ridondanti
	''' <summary>
	''' Writes the end tag to Source and detaches the collection handlers on the first call only;
	''' later calls do nothing. The disposing flag is not consulted.
	''' </summary>
	Protected Overridable Overloads Sub Dispose(disposing As Boolean)
		If Not Me.disposedValue Then
			Me.proAppendTagEnd(Me.Source)
			'=============
			RemoveHandler Me.cTags.eTagAdded, AddressOf Me.Tags_eTagAdded
			RemoveHandler Me.cTags.eTagRemoved, AddressOf Me.Tags_eTagRemoved
			RemoveHandler Me.cTags.eTextAppended, AddressOf Me.Tags_eTextAppended
			'=============
		End If
		Me.disposedValue = True
	End Sub
	' Visual Basic aggiunge questo codice per implementare in modo corretto il modello
	' Disposable. È necessario non modificarlo.
	Public Overloads Sub Dispose() Implements IDisposable.Dispose
		' Non modificare questo codice. Inserire il codice di pulitura in Dispose(ByVal disposing As Boolean).
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub
#End Region
#Region " Properties "
	Public ReadOnly Property Attributes As clNavajoTagAttributeCollection Implements INavajoTag.Attributes
		Get
			Return cAttributes
		End Get
	End Property
	''' <summary>
	''' Depth in the tree: 0 for a tag without a parent, plus one per ancestor. It drives
	''' indentation.
	''' </summary>
	Public ReadOnly Property Level As Integer Implements INavajoTag.Level
		Get
			If Me.ParentTag Is Nothing Then
				Return 0
			Else
				Return Me.ParentTag.Level + 1
			End If
		End Get
	End Property
	Public Property ParentTag As INavajoTag Implements INavajoTag.ParentTag
		Get
			Return Me.cParentTag
		End Get
		Set(ByVal value As INavajoTag)
			Me.cParentTag = value
		End Set
	End Property
	''' <summary>
	''' Each tag resolves Source by walking up to the root. The base root returns Nothing, so with
	''' this implementation unchanged the whole tree has no Source.
	''' </summary>
	Public Overridable ReadOnly Property Source As StringBuilder Implements INavajoTag.Source
		Get
			If Not Me.ParentTag Is Nothing Then
				Return Me.ParentTag.Source
			End If
			'==========
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property Tags As clNavajoTagCollection
		Get
			Return cTags
		End Get
	End Property
#End Region
#Region " MustOverride Properties "
	Public MustOverride ReadOnly Property Name As String Implements INavajoTag.Name
#End Region
#Region " Overrided "
	''' <summary>
	''' Rebuilds only when the cache is empty. Child tags render themselves at their own Level,
	''' while other items are written one level deeper than this tag. On any exception the result is
	''' String.Empty and nothing is cached.
	''' </summary>
	Public Overrides Function ToString() As String
		If String.IsNullOrEmpty(Me.sToString) Then
			Try
				Dim sbSource As StringBuilder = New StringBuilder()
				Me.proAppendTagStart(sbSource)
				If Me.Tags.Count > 0 Then
					For Each item As Object In Me.Tags
						If Not item Is Nothing Then
							If TypeOf item Is INavajoTag Then
								sbSource.Append(item.ToString)
							Else
								Me.proAppend(sbSource, item.ToString)
							End If
						End If
					Next
				End If
				Me.proAppendTagEnd(sbSource)
				'=======
				Me.sToString = sbSource.ToString
			Catch ex As Exception
				Me.sToString = String.Empty
			End Try
		End If
		'=======
		Return Me.sToString
	End Function
#End Region
#Region " Protected Members "
	''' <summary>
	''' Loops 0 To iCount, so it appends iCount + 1 tabs. Example: a root tag at Level 0 gets one
	''' tab before its start tag and two before its text.
	''' </summary>
	Protected Overridable Function proAppendTabs(ByRef sbSource As StringBuilder, ByVal iCount As Integer) As Boolean
		Dim boRet As Boolean = False
		If Not sbSource Is Nothing Then
			For iTAB As Integer = 0 To iCount
				sbSource.Append(vbTab)
			Next
			'===========
			boRet = True
		End If
		'=======
		Return boRet
	End Function
	Protected Overridable Function proAppendTagStart(ByRef sbSource As StringBuilder) As Boolean
		Dim boRet As Boolean = False
		If Not sbSource Is Nothing Then
			Me.proAppendTabs(sbSource, Me.Level)
			' Each attribute follows a space and is written by its own ToString, which encodes
			' name and value, for example <html lang="it">.
			sbSource.AppendFormat("<{0}", Me.Name)
			If Me.Attributes.Count > 0 Then
				For Each item As clNavajoTagAttribute In Me.Attributes
					sbSource.AppendFormat(" {0}", item.ToString)
				Next
			End If
			sbSource.AppendLine(">")
			'===========
			boRet = True
		End If
		'=======
		Return boRet
	End Function
	Protected Overridable Function proAppend(ByRef sbSource As StringBuilder, ByVal sString As String) As Boolean
		Dim boRet As Boolean = False
		If Not sbSource Is Nothing Then
			Me.proAppendTabs(sbSource, Me.Level + 1)
			sbSource.AppendLine(sString)
			'===========
			boRet = True
		End If
		'=======
		Return boRet
	End Function
	Protected Overridable Function proAppendTagEnd(ByRef sbSource As StringBuilder) As Boolean
		Dim boRet As Boolean = False
		If Not sbSource Is Nothing Then
			Me.proAppendTabs(sbSource, Me.Level)
			' Unlike the start tag, the end tag is not followed by a line break.
			sbSource.AppendFormat("</{0}>", Me.Name)
			'===========
			boRet = True
		End If
		'=======
		Return boRet
	End Function
#End Region
End Class
End Namespace
