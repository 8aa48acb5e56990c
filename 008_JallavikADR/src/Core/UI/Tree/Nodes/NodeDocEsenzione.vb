' Shows a DocEsenzione entity as a node in the "DocEsenzione" group, registered for Doc type
' "ESE". Sync picks one of two label styles depending on whether Selezionato has a value: a
' localised prohibition text with a quantity, or a numbered code-and-description line with the
' stated quantity.
Imports System.Data.Common
Imports Jallavik.ADR.Entities
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework.App

Namespace Core.UI.Tree.Nodes
''' <summary>
''' Tree node per Esenzione
''' </summary>
<BaseNodeInfo("DocEsenzione", "Doc.ESE")>
Public Class NodeDocEsenzione : Inherits BaseNodeDoc(Of DocEsenzione)

    Public Overrides ReadOnly Property GroupName As String
        Get
            Return "DocEsenzione"
        End Get
    End Property

    Public Overrides Function Sync(entry As DocEsenzione) As Boolean
        If MyBase.Sync(entry) Then
            Dim sText As String = String.Empty

            ' With Selezionato unset, the label is the localised DivietoDS and the extra data is
            ' QTA when CT is positive, else QTACalc. For example, CT 2, QTA 10 and QTACalc 7 give
            ' 10, while a missing CT counts as 0 and gives 7.
            If Not entry.Selezionato.HasValue Then
                Dim iCT As Integer = If(Not entry.CT.HasValue, 0, entry.CT)
                Dim dbQTA As Decimal = If(Not entry.QTA.HasValue, 0, entry.QTA)
                Dim dbQTA_calc As Decimal = If(Not entry.QTACalc.HasValue, 0, entry.QTACalc)

                sText = GetString(entry.DivietoDS)
                Me.MoreData = If(iCT > 0, dbQTA, dbQTA_calc)
            Else
                Dim iOrdine As Byte = If(Not entry.Ordine.HasValue, 0, entry.Ordine)
                Dim dbQTA As Decimal = If(Not entry.QTA.HasValue, 0, entry.QTA)
                Dim calvivan As String = String.Empty
                Dim calvivanDS As String = String.Empty

                ' CALVIVAN takes precedence over ONU, and the description is taken only from the same
                ' source as the code.
                If Not String.IsNullOrEmpty(entry.CALVIVAN) Then
                    calvivan = entry.CALVIVAN
                    If Not String.IsNullOrEmpty(entry.CERDS) Then
                        calvivanDS = entry.CERDS
                    End If
                ElseIf Not String.IsNullOrEmpty(entry.ONU) Then
                    calvivan = entry.ONU
                    If Not String.IsNullOrEmpty(entry.ONUDS) Then
                        calvivanDS = entry.ONUDS
                    End If
                End If

                ' Ordine 3 with code "X" and description "Y" gives "3) X - Y". A code without a
                ' description gives "3) X", no code gives "3) ", and a missing Ordine prints as 0.
                If Not String.IsNullOrEmpty(calvivan) AndAlso Not String.IsNullOrEmpty(calvivanDS) Then
                    sText = String.Format("{0}) {1} - {2}", iOrdine, calvivan, calvivanDS)
                Else
                    sText = String.Format("{0}) {1}", iOrdine, calvivan & calvivanDS)
                End If

                ' A missing quantity is shown as "0".
                Me.MoreData = dbQTA.ToString()
            End If

            If sText <> Me.Text Then Me.Text = sText
            Me.UltimaModifica = Nothing

            Return True
        End If

        Return False
    End Function

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(cCurrentNEW As DocEsenzione)
        MyBase.New(cCurrentNEW)
    End Sub

    Public Sub New(rdr As DbDataReader)
        MyBase.new(rdr)
    End Sub
End Class
End Namespace
