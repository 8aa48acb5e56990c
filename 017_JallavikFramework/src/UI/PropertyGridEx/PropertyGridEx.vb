' Used by the theme editor and
' the resource editor: a property grid that can show a list of custom properties, each read from
' and written to a property of another object.
Imports System.ComponentModel
Imports System.Reflection

Namespace Jallavik.Framework.UI.PropertyGridEx

    ''' <summary>One property shown by PropertyGridEx: the value lives in PropertyName of ObjectRef.</summary>
    Public Class CustomProperty
        Public Sub New(ByVal name As String, ByVal objectRef As Object, ByVal propertyName As String, ByVal isReadOnly As Boolean, ByVal category As String, ByVal description As String, ByVal visible As Boolean)
            Me.Name = name
            Me.ObjectRef = objectRef
            Me.PropertyName = propertyName
            Me.IsReadOnly = isReadOnly
            Me.Category = category
            Me.Description = description
            Me.Visible = visible
        End Sub

        Public Property Name As String
        Public Property ObjectRef As Object
        Public Property PropertyName As String
        Public Property IsReadOnly As Boolean
        Public Property Category As String
        Public Property Description As String
        Public Property Visible As Boolean

        ''' <summary>
        ''' Looks the property up again by reflection on every access, by its public name on the
        ''' runtime type of ObjectRef. Changing ObjectRef or PropertyName therefore redirects
        ''' ValueType and Value at once. Both must name an existing public property, because the
        ''' Nothing that GetProperty gives for an unknown name is used without a check.
        ''' </summary>
        Private ReadOnly Property Info As PropertyInfo
            Get
                Return ObjectRef.GetType().GetProperty(PropertyName)
            End Get
        End Property

        Public ReadOnly Property ValueType As Type
            Get
                Return Info.PropertyType
            End Get
        End Property

        ''' <summary>
        ''' Reads and writes go straight to the target object and nothing is cached here. The
        ''' Nothing index argument addresses a property that takes no index.
        ''' </summary>
        Public Property Value As Object
            Get
                Return Info.GetValue(ObjectRef, Nothing)
            End Get
            Set(value As Object)
                Info.SetValue(ObjectRef, value, Nothing)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Adapts one CustomProperty to the PropertyDescriptor the grid asks for. Every value call
    ''' ignores the component argument and goes to the wrapped CustomProperty.
    ''' </summary>
    Friend Class CustomPropertyDescriptor
        Inherits PropertyDescriptor

        Private ReadOnly cProperty As CustomProperty

        Public Sub New(ByVal prop As CustomProperty)
            ' The Category and Description attributes let the grid group the row and show its help
            ' text.
            MyBase.New(prop.Name, New Attribute() {New CategoryAttribute(prop.Category), New DescriptionAttribute(prop.Description)})
            cProperty = prop
        End Sub

        Public Overrides ReadOnly Property ComponentType As Type
            Get
                ' Names the collection as the component type, because the grid's selected object
                ' is the CustomPropertyCollection and not the target objects.
                Return GetType(CustomPropertyCollection)
            End Get
        End Property

        Public Overrides ReadOnly Property IsReadOnly As Boolean
            Get
                Return cProperty.IsReadOnly
            End Get
        End Property

        Public Overrides ReadOnly Property PropertyType As Type
            Get
                Return cProperty.ValueType
            End Get
        End Property

        ''' <summary>
        ''' There is no reset, so ResetValue below does nothing.
        ''' </summary>
        Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
            Return False
        End Function

        Public Overrides Function GetValue(ByVal component As Object) As Object
            Return cProperty.Value
        End Function

        Public Overrides Sub ResetValue(ByVal component As Object)
        End Sub

        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            cProperty.Value = value
        End Sub

        ''' <summary>
        ''' Returning False makes the grid never show a value in bold as changed from its default.
        ''' </summary>
        Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
            Return False
        End Function
    End Class

    ''' <summary>The custom properties shown together; it describes itself to the grid as an object with them.</summary>
    Public Class CustomPropertyCollection
        Inherits List(Of CustomProperty)
        Implements ICustomTypeDescriptor

        ''' <summary>
        ''' Builds the CustomProperty and appends it, then returns it so the caller can keep it and
        ''' change Visible or ObjectRef later.
        ''' </summary>
        Public Overloads Function Add(ByVal name As String, ByVal objectRef As Object, ByVal propertyName As String, ByVal isReadOnly As Boolean, ByVal category As String, ByVal description As String, ByVal visible As Boolean) As CustomProperty
            Dim p As New CustomProperty(name, objectRef, propertyName, isReadOnly, category, description, visible)
            MyBase.Add(p)
            Return p
        End Function

        Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            ' Builds new descriptors on every call, keeping list order and skipping properties
            ' whose Visible is False at that moment. A change to Visible or to the list shows only
            ' when the grid asks again, for example after PropertyGridEx.Refresh. An empty list
            ' gives an empty grid.
            Return New PropertyDescriptorCollection(Me.Where(Function(p) p.Visible).Select(Function(p) CType(New CustomPropertyDescriptor(p), PropertyDescriptor)).ToArray())
        End Function

        ''' <summary>
        ''' The attribute filter the grid passes is ignored, so the same visible properties come
        ''' back either way.
        ''' </summary>
        Public Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            Return GetProperties()
        End Function

        Public Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
            ' Passing True makes TypeDescriptor skip this ICustomTypeDescriptor and use the
            ' default description of the type, so these calls do not come back here.
            Return TypeDescriptor.GetAttributes(Me, True)
        End Function

        Public Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
            Return TypeDescriptor.GetClassName(Me, True)
        End Function

        Public Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
            Return TypeDescriptor.GetComponentName(Me, True)
        End Function

        Public Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
            Return TypeDescriptor.GetConverter(Me, True)
        End Function

        Public Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
            ' The collection has no events, no default property and no editor of its own.
            Return Nothing
        End Function

        Public Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
            Return Nothing
        End Function

        Public Function GetEditor(ByVal editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
            Return Nothing
        End Function

        Public Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return EventDescriptorCollection.Empty
        End Function

        Public Function GetEvents(ByVal attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return EventDescriptorCollection.Empty
        End Function

        ''' <summary>
        ''' The owner is the collection itself, matching ComponentType.
        ''' </summary>
        Public Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
            Return Me
        End Function
    End Class

    ''' <summary>Several custom property lists, shown side by side (their common properties).</summary>
    Public Class CustomPropertyCollectionSet
        Inherits List(Of CustomPropertyCollection)
    End Class

    ''' <summary>
    ''' A PropertyGrid that shows Item (ShowCustomProperties) or ItemSet (ShowCustomPropertiesSet)
    ''' instead of an object's own properties, and gives access to its tool strip and help labels.
    ''' </summary>
    Public Class PropertyGridEx
        Inherits PropertyGrid

        ''' <summary>
        ''' Both lists are created once and live as long as the grid. Callers fill them through Item
        ''' and ItemSet.
        ''' </summary>
        Private ReadOnly colItem As New CustomPropertyCollection()
        Private ReadOnly colItemSet As New CustomPropertyCollectionSet()
        Private boShowCustom As Boolean
        Private boShowCustomSet As Boolean
        Private labTitle As Label
        Private labDescription As Label

        ''' <summary>
        ''' Content tells the designer to write the contents of the list rather than assign the
        ''' property.
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Item As CustomPropertyCollection
            Get
                Return colItem
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property ItemSet As CustomPropertyCollectionSet
            Get
                Return colItemSet
            End Get
        End Property

        Public Property ShowCustomProperties As Boolean
            Get
                Return boShowCustom
            End Get
            Set(value As Boolean)
                ' Setting False only clears the flag and leaves the grid's current selection in
                ' place.
                boShowCustom = value
                If value Then Me.SelectedObject = colItem
            End Set
        End Property

        Public Property ShowCustomPropertiesSet As Boolean
            Get
                Return boShowCustomSet
            End Get
            Set(value As Boolean)
                boShowCustomSet = value
                ' Each collection becomes one selected object. The grid then merges them and shows
                ' only the properties common to all.
                If value Then Me.SelectedObjects = colItemSet.Cast(Of Object)().ToArray()
            End Set
        End Property

        ''' <summary>
        ''' Selecting the lists again makes the grid ask GetProperties anew, so Visible and list
        ''' changes appear. The set mode is checked first and wins when both flags are on. With
        ''' neither flag on, only the base refresh runs.
        ''' </summary>
        Public Overrides Sub Refresh()
            If boShowCustomSet Then
                Me.SelectedObjects = colItemSet.Cast(Of Object)().ToArray()
            ElseIf boShowCustom Then
                Me.SelectedObject = colItem
            End If
            MyBase.Refresh()
        End Sub

        ''' <summary>The grid's own tool strip.</summary>
        <Browsable(False)>
        Public ReadOnly Property ToolStrip As ToolStrip
            Get
                ' Takes the first ToolStrip among the direct child controls, or Nothing when there
                ' is none.
                Return Me.Controls.OfType(Of ToolStrip)().FirstOrDefault()
            End Get
        End Property

        ''' <summary>
        ''' Gathers the labels of each direct child except the tool strip, in Controls order. The
        ''' doc properties below take the first as title and the second as description.
        ''' </summary>
        Private Function priDocLabels() As Label()
            Dim labels As New List(Of Label)()
            For Each c As Control In Me.Controls
                If TypeOf c Is ToolStrip Then Continue For
                labels.AddRange(c.Controls.OfType(Of Label)())
            Next
            Return labels.ToArray()
        End Function

        ''' <summary>The title label of the help area.</summary>
        <Browsable(False)>
        Public ReadOnly Property DocCommentTitle As Label
            Get
                ' The lookup runs only once and the result is cached. When too few labels exist, a
                ' new Label with no parent stands in, so callers can set its text or font without
                ' a Nothing check.
                If labTitle Is Nothing Then
                    Dim l As Label() = priDocLabels()
                    labTitle = If(l.Length > 0, l(0), New Label())
                End If
                Return labTitle
            End Get
        End Property

        ''' <summary>The description label of the help area.</summary>
        <Browsable(False)>
        Public ReadOnly Property DocCommentDescription As Label
            Get
                If labDescription Is Nothing Then
                    Dim l As Label() = priDocLabels()
                    labDescription = If(l.Length > 1, l(1), New Label())
                End If
                Return labDescription
            End Get
        End Property

        Private Function priDocArea() As Control
            Return If(DocCommentDescription.Parent, DocCommentDescription)
        End Function

        ''' <summary>A picture shown behind the help area.</summary>
        Public Property DocCommentImage As Image
            Get
                ' The image is read from and written to the BackgroundImage of that control.
                Return priDocArea().BackgroundImage
            End Get
            Set(value As Image)
                priDocArea().BackgroundImage = value
            End Set
        End Property

    End Class

End Namespace
