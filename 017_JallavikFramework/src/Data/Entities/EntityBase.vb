' Serves as a serializable base for entities, with a `Guid` primary key, display hooks that return
' neutral defaults for overriding, and static helpers that read the `[Table]` name from a type.
' `proAppendField` joins a field and a suffix with a space, shortening the field so that the
' result fits a maximum length.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Jallavik.Framework.Data.Entities
    <System.Serializable()>
    Public Class EntityBase
        ''' <summary>
        ''' Reads the first `TableAttribute`, including inherited ones, and returns its `Name`; a
        ''' type without the attribute gives an empty string.
        ''' </summary>
        Public Shared Function GetTableName(Of T)() As String
            Dim cTableAttribute As TableAttribute = DirectCast(GetType(T).GetCustomAttributes(GetType(TableAttribute), True).FirstOrDefault, TableAttribute)
            If cTableAttribute IsNot Nothing Then
                Return cTableAttribute.Name

            Else
                Return String.Empty
            End If
        End Function
        ''' <summary>
        ''' Same lookup as the generic overload, for a type known only at run time.
        ''' </summary>
        Public Shared Function GetTableName(tType As Type) As String
            Dim cTableAttribute As TableAttribute = DirectCast(tType.GetCustomAttributes(GetType(TableAttribute), True).FirstOrDefault, TableAttribute)
            If cTableAttribute IsNot Nothing Then
                Return cTableAttribute.Name

            Else
                Return String.Empty
            End If
        End Function
        ''' <summary>
        ''' Holds the value behind the `[Key]` `GUID` property.
        ''' </summary>
        Private gGuid As Guid
        <Key>
        Public Overridable Property GUID As Guid
            Get
                Return gGuid
            End Get
            Set(value As Guid)
                gGuid = value
            End Set
        End Property
        ''' <summary>
        ''' `NotMapped` keeps this display text out of the database mapping; the base returns the
        ''' literal "&lt;null&gt;".
        ''' </summary>
        <NotMapped()>
        Public Overridable ReadOnly Property DSComplete As String
            Get
                Return "<null>"
            End Get
        End Property
        Public Overridable Function GetIconIndex() As Integer
            Return -1
        End Function
        Public Overridable Function GetStatus() As String
            Return String.Empty
        End Function
        ''' <summary>
        ''' Wraps the code in parentheses before delegating, so 7 becomes the suffix "(7)".
        ''' </summary>
        Protected Overridable Function proAppendField(sField As String, iAppendCode As Integer, iMaxLength As Integer) As String
            Return proAppendField(sField, "(" & iAppendCode.ToString() & ")", iMaxLength)
        End Function
        ''' <summary>
        ''' Null or empty inputs count as empty. When field length plus suffix length plus 1 exceeds
        ''' `iMaxLength`, the field is cut to `iMaxLength - (suffix length + 2)` characters. For
        ''' example, "ABCDEFGHIJ" with "(7)" and a maximum of 10 gives 14 &gt; 10, so 5 characters
        ''' are kept: "ABCDE (7)". A maximum below suffix length + 2 makes `Substring` throw.
        ''' </summary>
        Protected Overridable Function proAppendField(sField As String, sAppendText As String, iMaxLength As Integer) As String
            Dim sFieldNN As String = If(String.IsNullOrEmpty(sField), String.Empty, sField)
            Dim sAppendTextNN As String = If(String.IsNullOrEmpty(sAppendText), String.Empty, sAppendText)
            Dim iLength As Int32 = sFieldNN.Length + sAppendTextNN.Length + 1
            Dim sRet As String = sAppendTextNN
            If iLength > iMaxLength Then
                sRet = sFieldNN.Substring(0, iMaxLength - (sAppendTextNN.Length + 2)) & " " & sRet
            Else
                sRet = sFieldNN & " " & sRet
            End If

            Return sRet
        End Function
        Public Sub New()

        End Sub
    End Class

End Namespace
