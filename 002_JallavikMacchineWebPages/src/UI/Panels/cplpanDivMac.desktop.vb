' Base panel bound to one Macchina row of cemfuDataSet, with helpers for derived panels. The
' protected constructors store the row and the engine, then call proAppendTable. Here
' proAppendTable writes nothing and only reports whether a row is set. Derived classes can
' override it and use proAppendTableRow to emit label/value rows and proGetStringByRow to fetch
' localized strings, whose key can depend on the row's directive.
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Base.Tables
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.App
Imports Jallavik.Framework
Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Web.Pages.Gentelella.Base

Namespace UI.Panels
    Partial Public Class panDivMac
        Inherits tagGnDivXPanel

        ''' <summary>
        ''' Shared accessor returning CEMApp.Current, used for the localized string lookup.
        ''' </summary>
        Protected Shared ReadOnly Property App As CEMApp
            Get
                Return CEMApp.Current
            End Get
        End Property

        Public Overridable Property Current As cemfuDataSet.MacchinaRow
            Get
                Return rowCurrent
            End Get
            Protected Set(value As cemfuDataSet.MacchinaRow)
                Me.rowCurrent = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing when no row is set; otherwise the dataset that owns the row's table.
        ''' </summary>
        Public Overridable ReadOnly Property DataSource As cemfuDataSet
            Get
                Dim d As cemfuDataSet = Nothing

                If Current IsNot Nothing Then
                    d = Current.Table.DataSet
                End If

                Return d
            End Get
        End Property

        ''' <summary>
        ''' Produces no output; returns True only when a row is set.
        ''' </summary>
        Protected Overridable Function proAppendTable() As Boolean
            Return Current IsNot Nothing
        End Function

        ''' <summary>
        ''' Writes a row whose value cell is left empty.
        ''' </summary>
        Protected Overridable Sub proAppendTableRow(ByRef table As tagTElement, sField As String)
            proAppendTableRow(table, sField, String.Empty)
        End Sub

        ''' <summary>
        ''' A row is always added, even when the label or value is empty. In a thead both cells are
        ''' th; elsewhere the value goes in a td. Only the value is appended as
        ''' enStringContent.Dirty.
        ''' </summary>
        Protected Overridable Sub proAppendTableRow(ByRef table As tagTElement, sField As String, sValue As String)
            Using tr As New tagTr(table)
                Using th As New tagTh(tr)
                    If Not String.IsNullOrEmpty(sField) Then
                        th.Tags.Append(sField)
                    End If
                End Using

                If table.Element = enTElement.thead Then
                    Using th As New tagTh(tr)
                        If Not String.IsNullOrEmpty(sValue) Then
                            th.Tags.Append(sValue, enStringContent.Dirty)
                        End If
                    End Using
                Else
                    Using td As New tagTd(tr)
                        If Not String.IsNullOrEmpty(sValue) Then
                            td.Tags.Append(sValue, enStringContent.Dirty)
                        End If
                    End Using
                End If
            End Using
        End Sub

        ''' <summary>
        ''' The key doubles as the default, so a missing entry returns the key text itself.
        ''' </summary>
        Protected Overridable Function proGetStringByRow(sPartialCI As String) As String
            Return proGetStringByRow(sPartialCI, sPartialCI)
        End Function


        ''' <summary>
        ''' A key containing {0} gets "locReg" when the row's GUIDDirettiva equals either of two
        ''' GlobalGUID lookups, otherwise "locDir", which is also used when GUIDDirettiva is null.
        ''' For example, "t{0}" becomes "tlocReg" or "tlocDir". Such keys need Current to be set.
        ''' </summary>
        Protected Overridable Function proGetStringByRow(sPartialCI As String, sDefaultValue As String) As String
            Dim sKey As String = sPartialCI

            If sKey.Contains("{0}") Then
                Dim sLoc As String = "locDir"

                If Not Current.IsGUIDDirettivaNull Then
                    sLoc = If(Current.GUIDDirettiva = BaseApp.Current.GlobalGUID("Regolamento (UE) 2023/1230") Or
                              Current.GUIDDirettiva = BaseApp.Current.GlobalGUID("Regulation (EU) 2023/1230"),
                              "locReg", "locDir")
                End If

                sKey = String.Format(sPartialCI, sLoc)
            End If

            Return App.GetStringByRow(sKey, LANG_FORMULA, sDefaultValue, True)
        End Function

        ''' <summary>
        ''' The constructors are protected, so only derived panels can create this one. The shorter
        ''' overloads pass empty header and small text.
        ''' </summary>
        Protected Sub New(rowCurrentNEW As cemfuDataSet.MacchinaRow,
                           ByRef cEngineNEW As clNavajoFakeWebServer,
                          ByRef cParentTagNEW As INavajoTag)
            Me.New(rowCurrentNEW, cEngineNEW, cParentTagNEW, String.Empty, String.Empty)
        End Sub

        Protected Sub New(rowCurrentNEW As cemfuDataSet.MacchinaRow,
                           ByRef cEngineNEW As clNavajoFakeWebServer,
                          ByRef cParentTagNEW As INavajoTag,
                          sHeaderNEW As String)
            Me.New(rowCurrentNEW, cEngineNEW, cParentTagNEW, sHeaderNEW, String.Empty)
        End Sub


        Protected Sub New(rowCurrentNEW As cemfuDataSet.MacchinaRow,
                           ByRef cEngineNEW As clNavajoFakeWebServer,
                          ByRef cParentTagNEW As INavajoTag,
                          sHeaderNEW As String,
                          sSmallNEW As String)
            ' The row and engine are stored before proAppendTable runs, so an override can use
            ' them. That override still runs before a derived constructor's own body.
            MyBase.New(cParentTagNEW, sHeaderNEW, sSmallNEW)

            Me.rowCurrent = rowCurrentNEW
            Me.cEngine = cEngineNEW
            proAppendTable()
        End Sub
    End Class
End Namespace
