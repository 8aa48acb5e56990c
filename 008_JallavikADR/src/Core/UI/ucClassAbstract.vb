' Base UserControl that keeps a group of text values, one integer, a typed adrdataDataSet and two
' current rows in fields, exposing each through a property so derived controls can read, fill or
' override them. DataSource, CALVIVAN, StatoFisico, CaraPericolo, CaraPericoloSec, ONU and
' Localizzazione can be set by callers, while the other values have Protected setters and are
' filled only by derived classes. The dataset is created on first read if none was assigned, and
' the language code is fixed in the constructor. Most properties are hidden from the designer's
' property grid and from designer code serialization.
Imports System.ComponentModel
Imports Jallavik.ADR.Datasets
Imports Jallavik.Framework.App

Namespace Core.UI
Public Class ucClassAbstract

    Inherits UserControl

#Region "Class Data"
    ''' <summary>
    ''' Stays Nothing until the DataSource getter first runs or a dataset is assigned.
    ''' </summary>
    Private dsDataSource As adrdataDataSet = Nothing
    Private sCALVIVAN As String = String.Empty
    Private sCERDS As String = String.Empty
    Private sStatoFisico As String = String.Empty
    Private iIDCaraPericolo As Integer = 0
    Private sCaraPericolo As String = String.Empty
    ''' <summary>
    ''' Backing list for CaraPericoloSec; 20 is only the initial capacity, not a limit, and derived
    ''' classes can read or change the list directly because it is Protected.
    ''' </summary>
    Protected lisCaraPericoloSec As New List(Of String)(20)
    Private sONU As String = String.Empty
    Private sClasse As String = String.Empty
    Private sONUDS As String = String.Empty
    Private sCodiceClassificazione As String = String.Empty
    Private sGI As String = String.Empty
    Private sDisposizioniSpeciali As String = String.Empty
    Private sQtaLimitate As String = String.Empty
    Private sQtaEsenti As String = String.Empty
    Private sCodiceRestrizioneGalleria As String = String.Empty
    Private sKemler As String = String.Empty
    ''' <summary>
    ''' Has no initializer; the constructor assigns it in both branches, so it is Nothing afterwards
    ''' only if Nothing is set through Localizzazione.
    ''' </summary>
    Private sLocalizzazione As String

    ''' <summary>
    ''' These rows are reachable only by derived classes through CurrentCALVIVAN and CurrentONU;
    ''' this class assigns them only through those property setters.
    ''' </summary>
    Private rowCurrentCALVIVAN As adrdataDataSet.CALVIVANRow = Nothing
    Private rowCurrentONU As adrdataDataSet.ONURow = Nothing

#End Region

#Region "Class Properties"
#Region "Data Properties"
    ''' <summary>
    ''' These three attributes hide the property from the property grid and IntelliSense and stop
    ''' the designer writing its value into generated code; the same set recurs on most properties
    ''' below.
    ''' </summary>
    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property DataSource() As adrdataDataSet
        Get
            ' The dataset is built on the first read, so the getter never returns Nothing;
            ' assigning Nothing later makes the next read create a fresh, empty dataset.
            If (dsDataSource Is Nothing) Then
                dsDataSource = New adrdataDataSet
                ' With constraints off, the dataset's tables can be filled partially or in any
                ' order without constraint violations being raised.
                dsDataSource.EnforceConstraints = False
            End If
            Return dsDataSource
        End Get
        Set(ByVal value As adrdataDataSet)
            dsDataSource = value
        End Set
    End Property

    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property CALVIVAN() As String
        Get
            Return sCALVIVAN
        End Get
        Set(ByVal value As String)
            sCALVIVAN = value
        End Set
    End Property

    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property CERDS() As String
        Get
            Return sCERDS
        End Get
        Protected Set(ByVal value As String)
            sCERDS = value
        End Set
    End Property

    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property StatoFisico() As String
        Get
            Return sStatoFisico
        End Get
        Set(ByVal value As String)
            sStatoFisico = value
        End Set
    End Property

    Public Overridable Property IDCaraPericolo() As Integer
        Get
            Return iIDCaraPericolo
        End Get
        Protected Set(ByVal value As Integer)
            iIDCaraPericolo = value
        End Set
    End Property

    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property CaraPericolo() As String
        Get
            Return sCaraPericolo
        End Get
        Set(ByVal value As String)
            sCaraPericolo = value
        End Set
    End Property

    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property CaraPericoloSec() As String
        Get
            ' Joins each non-empty entry of lisCaraPericoloSec, each followed by "&". Entries "A"
            ' and "B" give "A&B&", and an empty list gives an empty string.
            Dim sCara As String = String.Empty
            Try
                If (String.IsNullOrEmpty(sCara)) Then
                    For Each sElCara In lisCaraPericoloSec
                        If (Not String.IsNullOrEmpty(sElCara)) Then
                            sCara &= sElCara & "&"
                        End If
                    Next
                End If
            Catch ex As Exception
                ' Any exception while joining yields an empty string instead of propagating.
                sCara = String.Empty
            End Try
            Return sCara
        End Get
        Set(ByVal value As String)
            ' A Nothing value throws inside Contains and is caught here, leaving the list empty.
            Try
                ' The list is cleared before parsing, so a value that is not split leaves it empty
                ' rather than keeping the old entries.
                lisCaraPericoloSec.Clear()
                If (value.Contains("&")) Then
                    ' Splitting drops empty parts, so "A&B&" read back from the getter restores
                    ' exactly "A" and "B".
                    lisCaraPericoloSec.AddRange(value.Split(New Char() {"&"c}, StringSplitOptions.RemoveEmptyEntries))
                End If
            Catch ex As Exception
                'non faccio nulla
            End Try
        End Set
    End Property

    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property ONU() As String
        Get
            Return sONU
        End Get
        Set(ByVal value As String)
            sONU = value
        End Set
    End Property

    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Classe() As String
        Get
            Return sClasse
        End Get
        Protected Set(ByVal value As String)
            sClasse = value
        End Set
    End Property

    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property ONUDS() As String
        Get
            Return sONUDS
        End Get
        Protected Set(ByVal value As String)
            sONUDS = value
        End Set
    End Property

    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property CodiceClassificazione() As String
        Get
            Return sCodiceClassificazione
        End Get
        Protected Set(ByVal value As String)
            sCodiceClassificazione = value
        End Set
    End Property

    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property GI() As String
        Get
            Return sGI
        End Get
        Protected Set(ByVal value As String)
            sGI = value
        End Set
    End Property

    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property DisposizioniSpeciali() As String
        Get
            Return sDisposizioniSpeciali
        End Get
        Protected Set(ByVal value As String)
            sDisposizioniSpeciali = value
        End Set
    End Property

    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property QtaLimitate() As String
        Get
            Return sQtaLimitate
        End Get
        Protected Set(ByVal value As String)
            sQtaLimitate = value
        End Set
    End Property

    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property QtaEsenti() As String
        Get
            Return sQtaEsenti
        End Get
        Protected Set(ByVal value As String)
            sQtaEsenti = value
        End Set
    End Property

    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property CodiceRestrizioneGalleria() As String
        Get
            Return sCodiceRestrizioneGalleria
        End Get
        Protected Set(ByVal value As String)
            sCodiceRestrizioneGalleria = value
        End Set
    End Property

    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property Kemler() As String
        Get
            Return sKemler
        End Get
        Protected Set(ByVal value As String)
            sKemler = value
        End Set
    End Property


    ''' <summary>
    ''' Starts as the lower-case code chosen in the constructor; callers may replace it with any
    ''' string.
    ''' </summary>
    Public Overridable Property Localizzazione() As String
        Get
            Return sLocalizzazione
        End Get
        Set(ByVal value As String)
            sLocalizzazione = value
        End Set
    End Property

    ''' <summary>
    ''' Both accessors are Protected, so only derived classes can see or replace the current
    ''' CALVIVAN row; CurrentONU works the same way for the ONU row.
    ''' </summary>
    Protected Overridable Property CurrentCALVIVAN() As adrdataDataSet.CALVIVANRow
        Get
            Return rowCurrentCALVIVAN
        End Get
        Set(ByVal value As adrdataDataSet.CALVIVANRow)
            rowCurrentCALVIVAN = value
        End Set
    End Property


    Protected Overridable Property CurrentONU() As adrdataDataSet.ONURow
        Get
            Return rowCurrentONU
        End Get
        Set(ByVal value As adrdataDataSet.ONURow)
            rowCurrentONU = value
        End Set
    End Property
#End Region

#End Region

    Public Sub New()
        MyBase.New()
        ' Outside design mode the code comes from BaseApp.Localisation in lower case, so "IT"
        ' becomes "it", with "it" used when that value is null or empty. In design mode "it" is
        ' set without reading BaseApp.Localisation.
        If (Not BaseApp.DesignMode) Then
            sLocalizzazione = If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant())
        Else
            sLocalizzazione = "it"
        End If

    End Sub

End Class
End Namespace
