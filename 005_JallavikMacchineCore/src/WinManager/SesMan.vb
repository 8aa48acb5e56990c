' Keeps a session record of the dock contents a window manager opens, in one in-memory DataTable
' keyed by a GUID per content. AddContent registers a row in state CRE and hooks the form's
' FormClosed event. A close by the user turns the row into a DEL entry that keeps text, icon and
' open arguments, while any other close reason deletes the row. GetClosedContentsMenu turns DEL
' rows into items that reopen the form through the parent WinMan and then delete the row.
' CloseCurrentContents closes the forms still referenced.
Option Explicit On
Option Strict On
Option Infer Off

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Docking
Imports Jallavik.Macchine.Core.WinManager.Events
Imports System.Drawing
Imports System.Windows.Forms
Imports Jallavik.Framework.Core.Time

Namespace WinManager
Public Class SesMan


#Region " DECLARATIONS "

    Public Const CURRENT_CONTENT_TABLENAME As String = "CurrentContent"

    Public Const MAX_CLOSED_IN_SESSION As Integer = 20

    'PUB
    'PROT
    Private cParent As WinMan
    Private tableCurrentContent As DataTable 'Tabella Stati

#End Region

#Region " PROPERTIES "

    ''' <summary>
    ''' WinManager contenitore
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property Parent() As WinMan
        Get
            Return Me.cParent
        End Get
        Protected Set(value As WinMan)
            Me.cParent = value
        End Set
    End Property

    ''' <summary>
    ''' Contenuti attivi
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property CurrentContent() As DataTable
        Get
            ' Builds the schema on first access, so every method can read the table without setup;
            ' a table assigned through the setter is used as is.
            If Me.tableCurrentContent Is Nothing Then
                Me.tableCurrentContent = New DataTable(CURRENT_CONTENT_TABLENAME)
                Dim idxColGUID As DataColumn = Me.tableCurrentContent.Columns.Add("GUID", GetType(Guid))
                Me.tableCurrentContent.Columns.Add("Key", GetType(String)).AllowDBNull = False
                Me.tableCurrentContent.Columns.Add("State", GetType(String)).AllowDBNull = False
                Me.tableCurrentContent.Columns.Add("Text", GetType(String))
                Me.tableCurrentContent.Columns.Add("Icon", GetType(Icon))
                Me.tableCurrentContent.Columns.Add("Content", GetType(DockContent))
                Me.tableCurrentContent.Columns.Add("Args", GetType(OpenFormEventArgs))
                Me.tableCurrentContent.Columns.Add("LastActivity", GetType(Date))

                ' GUID becomes the primary key, which lets RemoveContent look rows up with
                ' Rows.Find; Key and State were already made non-null above.
                idxColGUID.AllowDBNull = False
                idxColGUID.Unique = True
                Me.tableCurrentContent.PrimaryKey = New DataColumn() {idxColGUID}
            End If

            Return Me.tableCurrentContent
        End Get
        Protected Set(value As DataTable)
            Me.tableCurrentContent = value
        End Set
    End Property

#End Region

#Region " METHODS "

    Public Function CloseCurrentContents() As Boolean
        Dim boRET As Boolean = False

        Try
            ' DEL rows have no Content, so only live contents are closed. Select returns an array,
            ' so a FormClosed handler that changes the table during Close does not disturb this
            ' loop.
            Dim rowsContent As DataRow() = Me.CurrentContent.Select(" State <> 'DEL' AND Content IS NOT NULL ")
            If rowsContent IsNot Nothing AndAlso rowsContent.Length <> 0 Then
                Dim objContent As Object
                For Each rowIter As DataRow In rowsContent
                    objContent = rowIter("Content")

                    If TypeOf objContent Is Form Then
                        DirectCast(objContent, Form).Close()
                    End If
                Next
            End If

            boRET = True
        Catch ex As Exception
            boRET = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return boRET
    End Function

    Public Function GetClosedContentsMenu() As ToolStripMenuItem()
        Dim listRET As List(Of ToolStripMenuItem) = Nothing

        Try
            ' Only closed entries with a timestamp are used, newest first, so the most recently
            ' closed window heads the menu.
            Dim rowsContent As DataRow() = Me.CurrentContent.Select(" State = 'DEL' AND LastActivity IS NOT NULL ", " LastActivity DESC ")
            If rowsContent IsNot Nothing AndAlso rowsContent.Length <> 0 Then
                For Each rowIter As DataRow In rowsContent
                    Dim text As String = If(rowIter.IsNull("Text"), String.Empty, rowIter("Text").ToString().Trim())
                    Dim args As OpenFormEventArgs = DirectCast(If(rowIter.IsNull("Args"), Nothing, rowIter("Args")), OpenFormEventArgs)
                    ' Entries without text or open arguments can neither be labelled nor reopened,
                    ' so they are skipped.
                    If Not String.IsNullOrEmpty(text) AndAlso args IsNot Nothing Then
                        Dim icon As Icon = DirectCast(If(rowIter.IsNull("Icon"), Nothing, rowIter("Icon")), Icon)
                        Dim dat As Date = CDate(If(rowIter.IsNull("LastActivity"), DateTime.MinValue, rowIter("LastActivity")))
                        Dim toolStripText As String = If(dat = DateTime.MinValue, text, BaseApp.GetStringFormat("{0} - (chiusura: {1})", text, TimeUtils.TimeSpanDS(dat)))
                        Dim toolStripImage As Image
                        ' Scales the stored icon to 16x16 and converts it to a bitmap for the menu
                        ' image; the sized icon is disposed right after.
                        Using iconSized As New Icon(icon, 16, 16)
                            toolStripImage = iconSized.ToBitmap()
                        End Using
                        Dim toolStrip As New ToolStripMenuItem(toolStripText, toolStripImage,
                            Sub(sender As Object, e As EventArgs)
                                Me.Parent.Open(args)
                                Me.RemoveContent(rowIter)
                            End Sub)

                        If listRET Is Nothing Then
                            listRET = New List(Of ToolStripMenuItem) From {toolStrip}
                        Else
                            listRET.Add(toolStrip)
                            ' The check runs after adding, so the loop stops at
                            ' MAX_CLOSED_IN_SESSION + 1 items, that is 21.
                            If listRET.Count > MAX_CLOSED_IN_SESSION Then Exit For
                        End If
                    End If
                Next
            End If

            ' With nothing to show, the menu gets one disabled placeholder item instead of being
            ' empty.
            If listRET Is Nothing Then
                Dim toolStrip As New ToolStripMenuItem(BaseApp.GetString("Nessuna finestra chiusa in questa sessione")) With {
                    .Enabled = False
                }
                listRET = New List(Of ToolStripMenuItem) From {toolStrip}
            End If
        Catch ex As Exception
            listRET = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        ' Returns Nothing only when an exception was caught.
        If listRET Is Nothing OrElse listRET.Count = 0 Then Return Nothing Else Return listRET.ToArray()
    End Function

    ''' <summary>
    ''' Registers content without open arguments, so its closed entry is later skipped by the reopen
    ''' menu.
    ''' </summary>
    Friend Function AddContent(ByVal sKey As String, ByRef content As DockContent) As Guid
        Return Me.AddContent(sKey, content, Nothing)
    End Function

    Friend Function AddContent(ByVal sKey As String, ByRef content As DockContent, ByRef args As OpenFormEventArgs) As Guid
        Dim gRET As Guid = Guid.Empty

        Try
            Dim rowContent As DataRow = Me.CurrentContent.NewRow()
            ' The new GUID is both the primary key and the return value; Guid.Empty signals that
            ' registration failed.
            gRET = Guid.NewGuid()
            rowContent("GUID") = gRET
            rowContent("Key") = sKey
            rowContent("State") = "CRE"
            rowContent("Content") = content
            rowContent("Args") = args
            rowContent("LastActivity") = Now

            If TypeOf content Is Form Then
                ' The handler captures the GUID rather than the row and looks the row up again on
                ' close; if the row is already gone, Find yields Nothing and RemoveContent returns
                ' False.
                AddHandler DirectCast(content, Form).FormClosed,
                    Sub(sender As Object, e As FormClosedEventArgs)
                        ' A user close keeps a DEL entry for the reopen menu; any other close
                        ' reason removes the row for good.
                        If e.CloseReason = CloseReason.UserClosing Then
                            Me.RemoveContent(gRET)
                        Else
                            Me.RemoveContent(gRET, True)
                        End If
                    End Sub
            End If

            Me.CurrentContent.Rows.Add(rowContent)
            ' Committing leaves the row Unchanged, so a later Delete followed by AcceptChanges
            ' detaches it at once.
            Me.CurrentContent.AcceptChanges()
        Catch ex As Exception
            gRET = Guid.Empty
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return gRET
    End Function

    ''' <summary>
    ''' The GUID overloads default to a soft removal, while the row-only overload below defaults to
    ''' permanent deletion.
    ''' </summary>
    Friend Function RemoveContent(ByVal gGUIDContent As Guid) As Boolean
        Return Me.RemoveContent(Me.CurrentContent.Rows.Find(gGUIDContent), False)
    End Function

    Friend Function RemoveContent(ByVal gGUIDContent As Guid, ByVal boPermanent As Boolean) As Boolean
        Return Me.RemoveContent(Me.CurrentContent.Rows.Find(gGUIDContent), boPermanent)
    End Function

    Friend Function RemoveContent(ByVal rowContent As DataRow) As Boolean
        Return Me.RemoveContent(rowContent, True)
    End Function

    Friend Function RemoveContent(ByVal rowContent As DataRow, ByVal boPermanent As Boolean) As Boolean
        Dim boRET As Boolean = False

        Try
            ' Deleted or detached rows are ignored, so removing the same content twice returns
            ' False the second time.
            If rowContent IsNot Nothing AndAlso rowContent.RowState <> DataRowState.Deleted AndAlso rowContent.RowState <> DataRowState.Detached Then
                If boPermanent Then
                    rowContent.Delete()
                Else
                    Dim content As DockContent = DirectCast(If(rowContent.IsNull("Content"), Nothing, rowContent("Content")), DockContent)
                    rowContent("State") = "DEL"
                    rowContent("LastActivity") = Now
                    If content IsNot Nothing Then
                        rowContent("Text") = content.TabText
                        ' Copies the tab text and icon before dropping the content reference.
                        ' Clearing Content keeps CloseCurrentContents away from a closed form and
                        ' leaves the row ready for the reopen menu.
                        rowContent("Icon") = DirectCast(content, Form).Icon
                        rowContent("Content") = Nothing
                    End If
                End If
                
                Me.CurrentContent.AcceptChanges()
                boRET = True
            End If
        Catch ex As Exception
            boRET = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try


        Return boRET
    End Function

#End Region

#Region " INIT "

    ''' <summary>
    ''' The table is not built here; the CurrentContent getter creates it on first use.
    ''' </summary>
    Friend Sub New(ByRef cParentNEW As WinMan)
        MyBase.New()
        Me.cParent = cParentNEW
        Me.tableCurrentContent = Nothing
    End Sub

#End Region

End Class
End Namespace
