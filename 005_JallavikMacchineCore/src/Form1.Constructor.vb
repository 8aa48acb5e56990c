' Builds the form's test controls and connects two buttons to a data-object layer. The constructor
' runs the designer setup and creates dsTest. It then tries to give each text box, combo box and
' date picker a native cue banner, falling back to a custom-painted shadow text when that fails.
' The date picker is bound to a column of dsTest. Button1 loads and Button2 saves the same three
' tables of dsCemFU through objects made by the shared factory.
Imports System.IO
Imports System.IO.Directory
Imports System.IO.Path
Imports System.IO.Compression
Imports System.Random
Imports System.Drawing.Color
Imports System.Drawing.Imaging
Imports System.Drawing.Bitmap
Imports System.Drawing.Graphics
Imports System.Xml.Serialization
Imports System.Globalization.CultureInfo
Imports System.Security.Permissions
Imports System.Drawing.Drawing2D

Imports Jallavik.Macchine.Datasets
Imports System.Windows.Forms
Imports System.ComponentModel.TypeConverter
Imports System.Reflection.CustomAttributeExtensions
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Framework.UI

Imports Aga.Controls.Tree
Imports Jallavik.Macchine.Reports
Imports System.Collections.Generic
Imports Jallavik.Macchine.Icons
Imports Jallavik.Framework.UI.Nduja
Imports Jallavik.Framework.UI.Nduja.Legacy
Imports Jallavik.Framework.UI.Sharp
Imports Microsoft.VisualBasic.Devices
Imports Microsoft.Win32
Imports System.Security
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    Dim cIco As New clIconManager

    Private deleError As New deleEventDisplayAsyncronous(AddressOf EventDisplayAsyncronous)
    Private dati As New List(Of clForm1Prova)
    ''' <summary>
    ''' Built once per form from a provider name and the application's startup folder; both button
    ''' handlers create their data objects from it.
    ''' </summary>
    Private factory As New Jallavik.DataObjects.Library.DataObjectFactory("cemfu.sqlclient", System.Windows.Forms.Application.StartupPath)

    Private WithEvents RtfDataGridView1 As rtfDataGridView

    Private sLaunchFile As String = String.Empty


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Must exist before the BindingSource below, which reads its "Macchina" table.
        dsTest = New cemfuDataSet

        ' When SetCueBanner returns False, a ucCustomPaintTextBox wraps the same control and
        ' paints ShadowText instead, so every control gets a hint either way; this one passes the
        ' hosted inner TextBox.
        If Not cCueBannerEditControlWindowsVista.SetCueBanner(txtTestP12a.TextBox, "cCueBannerEditControlWindowsVista.SetCueBanner") Then
            custxtTestP12a = New ucCustomPaintTextBox(txtTestP12a.TextBox)
            custxtTestP12a.ShadowText = "custxtTestP12a.proCustomPaintTextBoxBase"
        End If
        If Not cCueBannerEditControlWindowsVista.SetCueBanner(txtTestP12b, "cCueBannerEditControlWindowsVista.SetCueBanner") Then
            custxtTestP12b = New ucCustomPaintTextBox(txtTestP12b)
            custxtTestP12b.ShadowText = "custxtTestP12b.proCustomPaintTextBoxBase"
        End If
        If Not cCueBannerEditControlWindowsVista.SetCueBanner(txtTestP12c, "cCueBannerEditControlWindowsVista.SetCueBanner") Then
            custxtTestP12c = New ucCustomPaintTextBox(txtTestP12c)
            custxtTestP12c.ShadowText = "custxtTestP12c.proCustomPaintTextBoxBase"
        End If

        ' Combo boxes follow the same pattern and use the same ucCustomPaintTextBox wrapper type;
        ' the first passes its inner ComboBox.
        If Not cCueBannerEditControlWindowsVista.SetCueBanner(comTestP12a.ComboBox, "cCueBannerEditControlWindowsVista.SetCueBanner") Then
            cuscomTestP12a = New ucCustomPaintTextBox(comTestP12a.ComboBox)
            cuscomTestP12a.ShadowText = "cuscomTestP12a.proCustomPaintComboBox"
        End If
        If Not cCueBannerEditControlWindowsVista.SetCueBanner(comTestP12b, "cCueBannerEditControlWindowsVista.SetCueBanner") Then
            cuscomTestP12b = New ucCustomPaintTextBox(comTestP12b)
            cuscomTestP12b.ShadowText = "cuscomTestP12b.proCustomPaintComboBox"
        End If
        If Not cCueBannerEditControlWindowsVista.SetCueBanner(comTestP12c, "cCueBannerEditControlWindowsVista.SetCueBanner") Then
            cuscomTestP12c = New ucCustomPaintTextBox(comTestP12c)
            cuscomTestP12c.ShadowText = "cuscomTestP12c.proCustomPaintComboBox"
        End If

        bsTestP12 = New BindingSource(dsTest, "Macchina")
        ' Formatting is off and the null value is Nothing; OnPropertyChanged writes each change of
        ' the picker's Value into dtRevisione at once, not on validation.
        bndTestP12 = New Binding("Value", bsTestP12, "dtRevisione", False, DataSourceUpdateMode.OnPropertyChanged, Nothing)
        dtTestP12a.DataBindings.Add(bndTestP12)

        ' The banner is attempted after the binding is attached, so the picker already carries the
        ' bound value.
        If Not cCueBannerEditControlWindowsVista.SetCueBanner(dtTestP12a, "cCueBannerEditControlWindowsVista.SetCueBanner") Then
            cusdtTestP12a = New ucCustomPaintTextBox(dtTestP12a)
            cusdtTestP12a.ShadowText = "cusdtTestP12a.proCustomPaintDateTimePicker"
        End If

        ' cTasteSpicy is assigned only when the application's current TasteSpicy is a clNdujaGUI;
        ' otherwise it keeps its previous value.
        If Jallavik.Framework.App.BaseApp.Current.TasteSpicy IsNot Nothing AndAlso TypeOf Jallavik.Framework.App.BaseApp.Current.TasteSpicy Is clNdujaGUI Then
            cTasteSpicy = TryCast(Jallavik.Framework.App.BaseApp.Current.TasteSpicy, clNdujaGUI)
        End If

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' Any failure, whether from the factory, the command or the fill, reaches the Catch
            ' below and is shown as a message box instead of propagating.
            Dim dom As Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = factory.Create("Progetto")
            ' The command names the "GetProgetti" operation and the three tables to fill.
            Dim cmd As New Jallavik.DataObjects.Library.DataObjectCommand("GetProgetti", Nothing, "Progetto", "Macchina", "Statistiche")
            dom.Fill(dsCemFU, cmd)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Try
            Dim dom As Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = factory.Create("Progetto")
            ' The update command names the same three tables as the load, so changes made in them
            ' after a Button1 load are written back.
            Dim cmd As New Jallavik.DataObjects.Library.DataObjectCommand("UpdateProgetti", Nothing, "Progetto", "Macchina", "Statistiche")
            dom.Update(dsCemFU, cmd)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Class
