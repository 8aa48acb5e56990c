' Implements part of a tool-window contract for a docking form: a keyed bag of extra parameters,
' showing the window on a requested tab section, and closing with an optional forced path. The
' parameter dictionary is created lazily on first write and dropped again when an empty key is
' written with Nothing. ShowItem always ends by activating and focusing the form, and forced
' closing swaps FormClosing handlers before calling the ordinary Close.
#Region "Imports"

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Formatting
Imports Jallavik.Framework.UI.Controls
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.DockingSuite.Glass
Imports Jallavik.Framework.UI.MVP.Presentation
Imports Jallavik.Framework.UI.Printing
Imports Jallavik.Framework.UI.Res.Localization
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.Constants
Imports Jallavik.Macchine.Core.LogicObjects
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Core.WinManager.Presentation
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms.MVP
Imports Jallavik.Macchine.Reports
Imports ObjectListView

#End Region

Partial Public Class frmToolVREditing
    Inherits DockContent
    Implements IWinManagerToolWindow

#Region "Dic ExtraParameters"

    ''' <summary>
    ''' Reading never fails: a missing dictionary, an empty one or an absent key all produce a null
    ''' result.
    ''' </summary>
    Public Overridable Property ExtraParameters(ByVal sKey As String) As Object Implements IWinManagerToolWindow.ExtraParameters
        Get
            Dim value As Object = vbNullString

            If dicExtraParameters IsNot Nothing AndAlso dicExtraParameters.Count > 0 Then
                If Not dicExtraParameters.TryGetValue(sKey, value) Then
                    value = Nothing
                End If
            End If
            Return value
        End Get
        Set(ByVal value As Object)
            ' No dictionary yet: it is created only for a non-empty key with a non-Nothing value;
            ' any other write is ignored.
            If dicExtraParameters Is Nothing Then
                If Not String.IsNullOrEmpty(sKey) AndAlso value IsNot Nothing Then
                    dicExtraParameters = New Dictionary(Of String, Object) From {{sKey, value}}
                End If
            Else
                ' An empty key together with Nothing is the reset signal, e.g. ExtraParameters("")
                ' = Nothing empties the dictionary and returns it to the uncreated state.
                If String.IsNullOrEmpty(sKey) AndAlso value Is Nothing Then
                    dicExtraParameters.Clear()
                    dicExtraParameters = Nothing
                Else
                    ' Writing Nothing for a key removes that key if present; absent keys are left
                    ' alone.
                    If value Is Nothing Then
                        If dicExtraParameters.ContainsKey(sKey) Then
                            dicExtraParameters.Remove(sKey)
                        End If
                    Else
                        ' Otherwise the value is added or overwritten, so a repeated write to the
                        ' same key keeps only the latest value.
                        If Not dicExtraParameters.ContainsKey(sKey) Then
                            dicExtraParameters.Add(sKey, value)
                        Else
                            dicExtraParameters(sKey) = value
                        End If
                    End If
                End If
            End If
        End Set
    End Property

#End Region

#Region "ShowItem"

    ''' <summary>
    ''' objItem selects the tab section: a numeric value such as 2 or "2" passes IsNumeric and
    ''' becomes 2, while Nothing or "abc" falls back to section 0.
    ''' </summary>
    Public Function ShowItem(ByVal objItem As Object) As Boolean _
          Implements IWinManagerToolWindow.ShowItem
        Dim boRet As Boolean

        'Selezione della sezione
        Dim iSezione As Integer = If(
            objItem IsNot Nothing AndAlso IsNumeric(objItem),
            CInt(objItem),
            0)

        ' A hidden window is shown first so the tab selection applies to a visible form; both
        ' branches then select the same section.
        If Not Visible Then
            Show()
            SelectedTab = iSezione
        Else
            SelectedTab = iSezione
        End If

        Activate()
        Me.Select()

        ' The result is always True.
        boRet = True
        Return boRet
    End Function

    ''' <summary>
    '''   Forces the closingo of the window
    ''' </summary>
    ''' <param name="boForce">Forces the closing without asking to user</param>
    ''' <remarks></remarks>
    Public Overloads Sub Close(ByVal boForce As Boolean) Implements IWinManagerToolWindow.Close
        ' When forced, the user-closing FormClosing handler is detached and
        ' frmToolVREditing_FormClosing attached instead, so the close below runs through that
        ' handler; otherwise the handlers in place are kept.
        If boForce Then
            RemoveHandler FormClosing, AddressOf frmToolVREditing_FormClosing_UserClosing
            AddHandler FormClosing, AddressOf frmToolVREditing_FormClosing
        End If
        Close()
    End Sub

#End Region

End Class
