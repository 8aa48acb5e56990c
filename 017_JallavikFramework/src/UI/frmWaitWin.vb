Imports Jallavik.Framework
Imports Jallavik.Framework.App

Namespace Jallavik.Framework.UI
''' <summary>
''' Finestra di attesa durante la formattazione e la stampa
''' di un report
''' </summary>
Public Class frmWaitWin
    Implements IAppWinStyle


    Private Sub frmWaitWin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ParentForm is Nothing for a top-level form, and then nothing is disabled.
        If Me.ParentForm IsNot Nothing Then
            Me.ParentForm.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Stampa report
    ''' </summary>
    ''' <param name="dsSource">Dataset origine dati</param>
    ''' <param name="sReportName">Report da elaborare</param>
    ''' <remarks>Stampa report</remarks>
    Public Sub PrintReport(ByRef dsSource As System.Data.DataSet, _
                           ByVal sReportName As String, _
                           ByVal nCopies As Integer, _
                           ByVal collated As Boolean, _
                           ByVal startPageN As Integer, _
                           ByVal endpageN As Integer)

        Me.labInfo.Text = App.BaseApp.GetString("Stampa del documento in corso")

    End Sub

    Public Sub ExportReport(ByRef dsSource As System.Data.DataSet, ByVal sReportName As String, ByVal fileName As String, ByVal iFilterIndex As Integer)
        Me.labInfo.Text = App.BaseApp.GetString("Esportazione del documento su file esterno in corso")
    End Sub

    ''' <summary>
    ''' Counterpart of Load: if the window is closed any other way, a disabled ParentForm stays
    ''' disabled.
    ''' </summary>
    Public Sub Scarica()
        'Riabilita la finestra chiamante, e chiude
        'la mask corrente:
        If Me.ParentForm IsNot Nothing Then
            Me.ParentForm.Enabled = True
        End If

        'Chiude la finestra corrente
        Me.Close()
    End Sub

    Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements IAppWinStyle.TitleControls
        Get
            ' One-element array: upper bound 0.
            Dim tmp(0) As Control
            tmp(0) = Me.panTitolo
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' ApplyStyle must run after InitializeComponent, because TitleControls hands it panTitolo,
    ''' which exists only once the designer code has created it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' La chiamata è richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent()
        BaseApp.Current.ApplyStyle(Me)
    End Sub

End Class
End Namespace
