' Edits a list of string keys through checkboxes and hands that list back to the caller. The
' caller sets SubTabelle before the form loads. The load handler checks each checkbox in fraSubAS
' and fraSubBLOB whose Tag is in the list. While that runs, the form's Tag is "!" so the change
' handler ignores those changes. After that, each user change adds or removes the checkbox's Tag
' in the shared list.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI

Public Class frmSubExpImp
    Implements IAppWinStyle

    ''' <summary>
    ''' Holds the Tag values of the checked boxes; it starts empty.
    ''' </summary>
    Private lisSubTabelle As List(Of String) = New List(Of String)

    Public Property TitleWin As String
        Get
            Return Me.labJunk.Text
        End Get
        Set(value As String)
            Me.labJunk.Text = value
        End Set
    End Property
    Public Property SubTabelle As List(Of String)
        Get
            Return lisSubTabelle
        End Get
        Set(value As List(Of String))
            ' Stores the caller's list itself, so later edits change that same list.
            lisSubTabelle = value
        End Set
    End Property

    Private Sub frmSubExpImp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Tag = "!"
        For Each ctlAs As Control In fraSubAS.Controls
            If TypeOf ctlAs Is CheckBox Then
                Dim cheSubAS As CheckBox = ctlAs
                cheSubAS.Checked = lisSubTabelle.Contains(cheSubAS.Tag)
            End If
        Next
        For Each ctlBLOB As Control In fraSubBLOB.Controls
            If TypeOf ctlBLOB Is CheckBox Then
                Dim cheSubBLOB As CheckBox = ctlBLOB
                cheSubBLOB.Checked = lisSubTabelle.Contains(cheSubBLOB.Tag)
            End If
        Next
        ' Clearing the marker lets user clicks update the list again.
        Tag = String.Empty
    End Sub
    Private Sub cheSub_CheckedChanged(sender As Object, e As EventArgs) Handles cheSubPericoli.CheckedChanged, cheSubCartelli.CheckedChanged, cheSubFT.CheckedChanged, cheSubAzienda.CheckedChanged, CheckBox1.CheckedChanged
        If Tag <> "!" Then
            If TypeOf sender Is CheckBox Then
                Dim cheSub As CheckBox = sender

                If cheSub.Checked Then
                    ' Checking a box tagged "X" adds "X" only if it is absent, so the list never
                    ' holds duplicates.
                    If Not lisSubTabelle.Contains(cheSub.Tag) Then
                        lisSubTabelle.Add(cheSub.Tag)
                    End If
                Else
                    If lisSubTabelle.Contains(cheSub.Tag) Then
                        lisSubTabelle.Remove(cheSub.Tag)
                    End If
                End If
            End If
        End If
    End Sub

    Public Sub New()
        ' Chiamata necessaria per il progettista.
        InitializeComponent()

        ' The style is applied only when a theme manager exists.
        If BaseApp.Current.ThemeMan IsNot Nothing Then BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
    End Sub

    Public ReadOnly Property TitleControls As Control() Implements IAppWinStyle.TitleControls
        Get
            Return New Control() {Me.panTitolo}
        End Get
    End Property
End Class
