' Stand-in for BrightIdeasSoftware ObjectListView: a small working replacement written for this project.
' A column that reads its cell value (the aspect) from the row object by name or through a getter.

Imports System.ComponentModel

Namespace BrightIdeasSoftware

    Public Class OLVColumn
        Inherits ColumnHeader

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal title As String, ByVal aspectName As String)
            MyBase.New()
            Me.Text = title
            Me.AspectName = aspectName
        End Sub

        Public Property AspectName As String
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property AspectGetter As AspectGetterDelegate
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property AspectToStringConverter As AspectToStringConverterDelegate
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ImageGetter As ImageGetterDelegate
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property GroupKeyGetter As GroupKeyGetterDelegate
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property GroupKeyToTitleConverter As GroupKeyToTitleConverterDelegate
        ''' <summary>Draws the cells of the column (the list must be OwnerDraw).</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Renderer As AbstractRenderer
        ''' <summary>The type of the column's values (used to pick an editor and convert what it gives).</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property DataType As Type

        Public Property IsEditable As Boolean = True
        Public Property IsVisible As Boolean = True
        Public Property FillsFreeSpace As Boolean
        Public Property FreeSpaceProportion As Integer
        Public Property MinimumWidth As Integer = -1
        Public Property MaximumWidth As Integer = -1
        Public Property Groupable As Boolean = True
        Public Property Sortable As Boolean = True
        Public Property Searchable As Boolean = True
        Public Property Hideable As Boolean = True
        Public Property UseFiltering As Boolean = True
        Public Property ShowTextInHeader As Boolean = True
        Public Property IsTileViewColumn As Boolean
        Public Property UseInitialLetterForGroup As Boolean
        Public Property WordWrap As Boolean
        Public Property ToolTipText As String
        ''' <summary>Group header when it has several rows: {0} the title, {1} the count.</summary>
        Public Property GroupWithItemCountFormat As String
        ''' <summary>Group header when it has one row: {0} the title, {1} the count.</summary>
        Public Property GroupWithItemCountSingularFormat As String

        Friend Property LastDisplayIndex As Integer = -1

        ''' <summary>Reads the cell value from the row object.</summary>
        Public Function GetValue(ByVal rowObject As Object) As Object
            If rowObject Is Nothing Then Return Nothing
            If Me.AspectGetter IsNot Nothing Then Return Me.AspectGetter(rowObject)
            Return Munger.GetValue(rowObject, Me.AspectName)
        End Function

        ''' <summary>Writes an edited value back to the row object.</summary>
        Friend Sub PutValue(ByVal rowObject As Object, ByVal newValue As Object)
            If rowObject IsNot Nothing Then Munger.PutValue(rowObject, Me.AspectName, newValue)
        End Sub

        ''' <summary>Text shown for a value.</summary>
        Friend Function ValueToString(ByVal value As Object) As String
            If Me.AspectToStringConverter IsNot Nothing Then Return If(Me.AspectToStringConverter(value), String.Empty)
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return String.Empty
            Return value.ToString()
        End Function

        ''' <summary>The image selector (index, key or Image) of the cell.</summary>
        Friend Function GetImage(ByVal rowObject As Object) As Object
            If Me.ImageGetter IsNot Nothing Then Return Me.ImageGetter(rowObject)
            Return Nothing
        End Function

        ''' <summary>The key that puts a row in a group of this column.</summary>
        Friend Function GetGroupKey(ByVal rowObject As Object) As Object
            If Me.GroupKeyGetter IsNot Nothing Then Return Me.GroupKeyGetter(rowObject)
            Dim key As Object = GetValue(rowObject)
            If Me.UseInitialLetterForGroup Then
                Dim s As String = ValueToString(key)
                key = If(s.Length > 0, s.Substring(0, 1).ToUpperInvariant(), String.Empty)
            End If
            If key Is Nothing OrElse TypeOf key Is DBNull Then key = String.Empty
            Return key
        End Function

        ''' <summary>The title of the group with the given key.</summary>
        Friend Function ConvertGroupKeyToTitle(ByVal groupKey As Object) As String
            If Me.GroupKeyToTitleConverter IsNot Nothing Then Return Me.GroupKeyToTitleConverter(groupKey)
            If Me.UseInitialLetterForGroup Then Return If(groupKey Is Nothing, String.Empty, groupKey.ToString())
            Return ValueToString(groupKey)
        End Function

        ''' <summary>Sets the width from the contents or the header.</summary>
        Public Overloads Sub AutoResize(ByVal style As ColumnHeaderAutoResizeStyle)
            If Me.ListView IsNot Nothing AndAlso style <> ColumnHeaderAutoResizeStyle.None Then MyBase.AutoResize(style)
        End Sub

    End Class

End Namespace
