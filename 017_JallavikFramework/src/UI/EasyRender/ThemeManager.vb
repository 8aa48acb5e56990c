' Keeps a table of named toolstrip themes and applies them to the application, either by filling
' an EasyRender from INI text or by installing a ToolStripRenderer type found in loaded
' assemblies. The table is built on first access: rows come first from the locale data set, then
' from DLLs in the application folder, then from the custom XML file, so the file can override
' earlier rows with the same key. LoadTheme, SaveTheme, SavePicture and LoadPicture all convert
' between an EasyRender and a flat form (INI sections, a colour dictionary or a grid of 16x16
' swatches) through paired private read and write helpers that must list the same keys. Every
' public operation that fails raises event 599 or logs, returns False or Nothing, and the load
' methods then fall back to the default renderer. Subclasses supply colours, icons and date
' formats per UI element, which ApplyApplicationStyle pushes onto controls that implement the
' window style interfaces.
Imports Jallavik.Framework.UI.EasyRender
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D

Imports System.IO
Imports System.Reflection
Imports Jallavik.Framework.App
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Drawing
Imports Jallavik.Framework.Core.INI
Imports Jallavik.Framework.Users

Namespace Jallavik.Framework.UI.EasyRender
  ''' <summary>
  ''' Manager di EasyRendr. Offre qualche funzionalità di manipolazione, importazione e salvataggio
  '''  dati aggiuntivi.
  ''' </summary>
  Public MustInherit Class ThemeManager

    ''' <summary>
    ''' Configuration key of the current user under which SaveTheme stores the XML of user themes
    ''' when framework users are in use.
    ''' </summary>
    Private Const CONFIG_DATA As String = "CEM447.ThemeManager.Custom.Table"
    ''' <summary>
    ''' Theme name that LoadTheme treats like an empty name: it never looks this key up in the table
    ''' and applies the built-in default renderer instead.
    ''' </summary>
    Public Const DEFAULT_THEME As String = "Redmond2007"

    ''' <summary>
    ''' Cached result of the Enabled check. Once it becomes True it is never recomputed, while a
    ''' False value is re-evaluated on every read.
    ''' </summary>
    Private boEnabled As Boolean = False
    Public Overridable Property Enabled As Boolean
      Get
        ' Theming becomes enabled as soon as the locale data set holds a "ThemeManager" table, so
        ' a table loaded later still switches this on at the next read.
        If Not boEnabled Then
          boEnabled = (BaseApp.Current.LocaleDataSet.Tables.Contains("ThemeManager"))
        End If
        Return boEnabled
      End Get
      Protected Set(value As Boolean)
        boEnabled = value
      End Set
    End Property
    ''' <summary>
    ''' Name of the theme chosen by the user, kept in the application settings. Each assignment
    ''' writes the settings to disk at once.
    ''' </summary>
    Public Property ThemeInSettings As String
      Get
        Return My.Settings.ThemeSelected
      End Get
      Set(value As String)
        ' Saving straight after the assignment persists the choice even if the application ends
        ' without saving settings later.
        My.Settings.ThemeSelected = value
        My.Settings.Save()
      End Set
    End Property


    ''' <summary>
    ''' Full path of the XML file holding user themes. It is built on first read and then reused, so
    ''' a later change of ProductInternalCode has no effect.
    ''' </summary>
    Private sCustomThemeFileName As String = String.Empty
    Public ReadOnly Property CustomThemeFileName As String
      Get
        ' An empty string and Nothing both mean "not yet built".
        If String.IsNullOrEmpty(sCustomThemeFileName) Then
          Dim sPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
          Dim sName As String = String.Concat(BaseApp.Current.ProductInternalCode, "-Themes", ".XML")
          ' With ProductInternalCode "ABC" the path becomes the common application data folder,
          ' then a fixed subfolder, then "ABC-Themes.XML".
          sCustomThemeFileName = String.Format("{0}\Jallavik s.r.l\{1}", sPath, sName)
        End If
        Return sCustomThemeFileName
      End Get
    End Property

    ''' <summary>
    ''' In-memory table of all known themes, keyed by the CI column. It stays Nothing until
    ''' ThemeManagerTable is first read.
    ''' </summary>
    Private tableThemes As DataTable = Nothing
    Public ReadOnly Property ThemeManagerTable As DataTable
      Get
        ' The first read does more than build the schema: priInitTable also loads every DLL in the
        ' application folder and reads the custom theme file.
        If tableThemes Is Nothing Then priInitTable()
        Return tableThemes
      End Get
    End Property

    ''' <summary>
    ''' Subclasses map each UI element to a colour. ApplyApplicationStyle reads BackGround,
    ''' CaptionBeginColor, CaptionEndColor and ForeGround from here.
    ''' </summary>
    Public MustOverride ReadOnly Property ApplicationColor(ByVal byStyle As ApplicationUIElement) As Color
    Public MustOverride ReadOnly Property ApplicationIcon(ByVal byStyle As ApplicationUIElement) As Icon
    Public MustOverride ReadOnly Property ApplicationDateFormat(ByVal byStyle As ApplicationUIElement) As String


    ''' <summary>
    ''' Chooses a text rendering hint per UI element from the operating system major version, so
    ''' callers can draw text consistently with the current platform.
    ''' </summary>
    Default Public Overridable ReadOnly Property PreferredTextRenderingHint(ByVal byStyle As ApplicationUIElement) As TextRenderingHint
      Get
        Dim is26 As Boolean = Environment.OSVersion.Version.Major >= 6
        ' is25 needs a major version above 5 while is26 is False, which means below 6, so it is
        ' always False and older is True exactly when the major version is below 6. For version
        ' 5.1, older is True; for 6.1 or 10.0 it is False.
        Dim is25 As Boolean = Not is26 AndAlso Environment.OSVersion.Version.Major > 5
        Dim older As Boolean = Not is26 And Not is25

        ' Bar always gets ClearType grid fitting and CueBannerCustom always gets one-bit grid
        ' fitting. CueBannerSystem and every other element get one-bit grid fitting on older
        ' systems and the system default otherwise.
        Select Case byStyle
          Case ApplicationUIElement.Bar : Return TextRenderingHint.ClearTypeGridFit
          Case ApplicationUIElement.CueBannerSystem
            If older Then
              Return TextRenderingHint.SingleBitPerPixelGridFit
            Else
              Return TextRenderingHint.SystemDefault
            End If
          Case ApplicationUIElement.CueBannerCustom
            Return TextRenderingHint.SingleBitPerPixelGridFit
          Case Else
            If Not older Then
              Return TextRenderingHint.SystemDefault
            Else
              Return TextRenderingHint.SingleBitPerPixelGridFit
            End If
        End Select
      End Get

    End Property
    ''' <summary>
    ''' Only the main bar uses 24x24 icons; every other element, including the plain Bar, gets
    ''' 16x16.
    ''' </summary>
    Public Overridable ReadOnly Property PreferredImageSize(ByVal byStyle As ApplicationUIElement) As UI.Icons.enIconSize
      Get
        If byStyle = ApplicationUIElement.BarMain Then
          Return UI.Icons.enIconSize.Size24x24
        Else
          Return UI.Icons.enIconSize.Size16x16
        End If
      End Get
    End Property
    ''' <summary>
    ''' Returns the built-in checkbox bitmaps and the spinner animation for the matching elements.
    ''' Subclasses can override this to supply images for further elements.
    ''' </summary>
    Public Overridable ReadOnly Property ApplicationImage(ByVal byStyle As ApplicationUIElement) As Image
      Get
        Select Case byStyle
          Case ApplicationUIElement.Spinner : Return My.Resources.loader03
          ' Mixed and checked states share one bitmap, both for disabled and for normal state.
          Case ApplicationUIElement.MixedDisabled : Return My.Resources.chkTDs16
          Case ApplicationUIElement.UncheckedDisabled : Return My.Resources.chkFDs16
          Case ApplicationUIElement.CheckedDisabled : Return My.Resources.chkTDs16
          Case ApplicationUIElement.UncheckedNormal : Return My.Resources.chkFEs16
          Case ApplicationUIElement.CheckedNormal : Return My.Resources.chkTEs16
          Case ApplicationUIElement.MixedNormal : Return My.Resources.chkTEs16
          ' BackGround and Bar also land here unless a subclass overrides this property, so by
          ' default ApplyApplicationStyle sets neither a tiled background nor a barber bar.
          Case Else : Return Nothing
        End Select
      End Get
    End Property

    ''' <summary>
    ''' Returns theme names for a menu or picker, sorted by type and then by name, both descending.
    ''' The list is empty when theming is not enabled; rows without a name are skipped.
    ''' </summary>
    Public Function GetThemeList(ByVal byFilter As ThemeType) As IList(Of String)
      Dim lThemeList As New List(Of String)
      If Enabled Then
        ' Undefined means no filter; any other value selects rows whose flUtente equals that value
        ' as a byte.
        Dim sFilter As String = If(byFilter = ThemeType.Undefined, String.Empty, " flUtente = " & CByte(byFilter))
        ' DataTable.Select sort expression; rows with the same flUtente stay together so the
        ' separator logic below can detect the group boundary.
        Dim sSort As String = " flUtente DESC, CI DESC "
        Dim rwArr() As DataRow = Me.ThemeManagerTable.Select(sFilter, sSort)
        ' With a filter every row has the same type, so the flag starts True and no separator is
        ' ever added. Without a filter it starts False and allows exactly one separator.
        Dim boAppendLocalTheme As Boolean = byFilter <> ThemeType.Undefined
        Dim rwTmp As DataRow
        For i% = 0 To rwArr.Length - 1
          rwTmp = rwArr(i)
          If Not rwTmp.IsNull("CI") Then
            Dim sTmp As String = rwTmp("CI").ToString()
            ' A row with no type is treated as ThemeType.All, so it never triggers the separator.
            Dim byTmp As Byte = If(Not rwTmp.IsNull("flUtente"), CByte(rwTmp("flUtente")), ThemeType.All)
            ' The "-" entry is inserted once, just before the first User theme, and only if other
            ' names were already listed. If the first row is a User theme, the flag is still set
            ' and nothing is inserted.
            If byTmp = ThemeType.User AndAlso Not boAppendLocalTheme Then
              If lThemeList.Count <> 0 Then
                lThemeList.Add("-")
              End If
              boAppendLocalTheme = True
            End If
            lThemeList.Add(sTmp)
          End If
        Next
      End If
      Return lThemeList

    End Function
    ''' <summary>
    ''' Forwards the value 255 converted to ThemeType, which then goes through the same filter rules
    ''' as any other value.
    ''' </summary>
    Public Function GetThemeList() As IList(Of String)
      Return GetThemeList(CType(255, ThemeType))
    End Function
    ''' <summary>
    ''' Builds a fresh EasyRender whose only change from its defaults is smooth text, and applies
    ''' it. The load methods call this whenever they end without success.
    ''' </summary>
    Public Sub DefaultTheme()
      Dim Render As New UI.EasyRender.EasyRender
      Render.SmoothText = True
      Render.Apply()
    End Sub

    ''' <summary>
    ''' Merges themes from an XML string into the table. Null or empty input returns False without
    ''' touching the table; a parse or merge error raises event 599 and returns False.
    ''' </summary>
    Public Function ImportLibraryFromXML(ByVal sXML As String) As Boolean
      Dim boRet As Boolean = False
      Try
        If Not String.IsNullOrEmpty(sXML) Then
          Using strReader As New StringReader(sXML)
            ' The reader is read inside priReadThemes before the Using block disposes it, so the
            ' lambda never sees a closed reader.
            priReadThemes(Sub(dtImport) dtImport.ReadXml(strReader))
          End Using
          ' True means the XML was read and merged, even when it held no rows.
          boRet = True
        End If
      Catch ex As Exception
        BaseApp.Current.EventMan.Generate(599, ex)
        boRet = False
      End Try
      Return boRet
    End Function
    ''' <summary>
    ''' Same merge as ImportLibraryFromXML but read from a file. A file that does not exist returns
    ''' False without an error.
    ''' </summary>
    Public Function ImportLibraryFromFile(ByVal sFileName As String) As Boolean
      Dim boRet As Boolean = False
      Try
        ' File.Exists also returns False for a null or empty path and for a path the process
        ' cannot access.
        If File.Exists(sFileName) Then
          priReadThemes(Sub(dtImport) dtImport.ReadXml(sFileName))
          boRet = True
        End If
      Catch ex As Exception
        BaseApp.Current.EventMan.Generate(599, ex)
        boRet = False
      End Try
      Return boRet
    End Function
    ''' <summary>
    ''' Reads the default custom theme file; priInitTable calls this last, so rows in that file
    ''' replace rows of the same name from earlier sources.
    ''' </summary>
    Public Function ImportLibraryFromFile() As Boolean
      Return ImportLibraryFromFile(CustomThemeFileName)
    End Function
    ''' <summary>
    ''' Scans the folder that holds the application executable.
    ''' </summary>
    Public Function ImportLibraryFromAssemblies() As Boolean
      Dim sASMDirectoryPath = My.Application.Info.DirectoryPath
      Return Me.ImportLibraryFromAssemblies(sASMDirectoryPath)
    End Function
    ''' <summary>
    ''' Tries every DLL in the folder and returns True if at least one of them added a new theme
    ''' row. A folder with no DLLs returns False.
    ''' </summary>
    Public Function ImportLibraryFromAssemblies(ByVal sFolderPath As String) As Boolean
      Dim iCount As Integer = 0
      ' Directory.GetFiles is outside any Try here, so a missing or inaccessible folder raises its
      ' exception to the caller, including priInitTable.
      Dim arrFiles As String() = Directory.GetFiles(sFolderPath, "*.dll")
      If arrFiles IsNot Nothing AndAlso arrFiles.Length > 0 Then
        For Each sASMFile As String In arrFiles
          ' boThrow is False, so a DLL that cannot be loaded or inspected is logged and skipped,
          ' and the loop goes on with the next file.
          If Me.ImportLibraryFromAssemblies(sASMFile, False) Then iCount += 1
        Next
      End If
      Return iCount > 0
    End Function
    ''' <summary>
    ''' Loads one assembly from a file path and adds its renderer types to the table. With boThrow
    ''' True, load and reflection errors reach the caller; with False they are logged and the result
    ''' is False.
    ''' </summary>
    Public Function ImportLibraryFromAssemblies(ByVal sASMFile As String, ByVal boThrow As Boolean) As Boolean
      Dim boRet As Boolean = False
      Try
        ' LoadFile needs an absolute path; GetFiles in the caller already yields full paths when
        ' it is given one.
        Dim asm As Assembly = Reflection.Assembly.LoadFile(sASMFile)
        boRet = proImportLibraryFromAssemblies(asm)
      Catch exT As ReflectionTypeLoadException When Not boThrow
        BaseApp.Current.GlobalLogger.Append(exT)
      Catch ex As Exception When Not boThrow
        BaseApp.Current.GlobalLogger.Append(ex)
      End Try
      Return boRet
    End Function


    ''' <summary>
    ''' Applies the named theme from the table. Returns True only when a renderer was really
    ''' applied; in every other case, including theming disabled, an unknown name or a conversion
    ''' error, the Finally block applies the default renderer.
    ''' </summary>
    Public Function LoadTheme(ByVal sCI As String) As Boolean
      Dim boRet As Boolean = False
      Try
        If Enabled Then
          ' An empty name or the DEFAULT_THEME name applies the default renderer without looking
          ' at the table. Or evaluates both sides, which is harmless here since both tests accept
          ' Nothing.
          If sCI = DEFAULT_THEME Or String.IsNullOrEmpty(sCI) Then
            DefaultTheme()
            boRet = True
          Else
            ' Rows.Find searches the CI primary key; a missing row leaves boRet False, so the
            ' default renderer is applied.
            Dim dtRiga As DataRow = ThemeManagerTable.Rows.Find(sCI)
            If dtRiga IsNot Nothing AndAlso Not dtRiga.IsNull("Data") AndAlso dtRiga("Data") IsNot Nothing Then
              ' Rows with no type are handled as INI themes, the same type priInitTable gives to
              ' locale rows.
              Dim byTipo As Byte = If(Not dtRiga.IsNull("flUtente"), CByte(dtRiga("flUtente")), ThemeType.SystemIni)
              Select Case byTipo
                ' Rows added by proImportLibraryFromAssemblies hold a Type object in Data, so only
                ' they can be instantiated here. A SystemType row holding text throws on
                ' DirectCast and ends in the default renderer.
                Case ThemeType.SystemType
                  ' Passing True to CreateInstance allows a non-public parameterless constructor.
                  ' The renderer is set on ToolStripManager, so it affects every ToolStrip that
                  ' uses the manager's renderer, not a single control.
                  ToolStripManager.Renderer = DirectCast(Activator.CreateInstance(DirectCast(dtRiga("Data"), Type), True), ToolStripRenderer)
                  boRet = True
                Case Else
                  ' All other rows hold INI text. priGetValues starts from a new EasyRender, so
                  ' any key the INI lacks keeps that renderer's default value.
                  Dim cINI As IniFile = IniFile.FromString(dtRiga("Data").ToString())
                  If cINI IsNot Nothing Then
                    Dim Render As New EasyRender()
                    If Me.priGetValues(cINI, Render) Then
                      Render.Apply()
                      boRet = True
                    End If
                  End If
              End Select
            End If
          End If

        End If
      Catch ex As Exception
        BaseApp.Current.EventMan.Generate(599, ex)
        boRet = False
      Finally
        ' Runs after the Catch as well, so every False result ends with the default renderer
        ' applied, whatever path led to it.
        If Not boRet Then DefaultTheme()
      End Try
      Return boRet

    End Function
    ''' <summary>
    ''' Loads INI data from a stream on top of a fresh EasyRender. The stream is passed ByRef but
    ''' never reassigned.
    ''' </summary>
    Public Function LoadTheme(ByRef strIN As Stream) As Boolean
      Return Me.LoadTheme(strIN, New UI.EasyRender.EasyRender)
    End Function

    ''' <summary>
    ''' Reads INI data from the stream into the given renderer and applies it. Values missing from
    ''' the stream keep the renderer's current values, so a preset renderer can be patched by a
    ''' short INI. On failure the default renderer is applied, and the given renderer may already
    ''' hold some values from the stream.
    ''' </summary>
    Public Function LoadTheme(ByRef strIN As Stream, ByVal Render As UI.EasyRender.EasyRender) As Boolean
      Dim boRet As Boolean = False
      Try
        If Enabled Then
          Dim cINI As IniFile = IniFile.FromStream(strIN)
          ' priGetValues always returns True; a bad value in the stream throws instead and lands
          ' in the Catch block.
          If cINI IsNot Nothing AndAlso Me.priGetValues(cINI, Render) Then
            Render.Apply()
            boRet = True
          End If
        End If
      Catch ex As Exception
        BaseApp.Current.EventMan.Generate(599, ex)
        boRet = False
      Finally
        If Not boRet Then DefaultTheme()
      End Try
      Return boRet
    End Function

    ''' <summary>
    ''' Stores the renderer as a user theme under the given name and persists all user themes. An
    ''' existing row of that name is updated, whatever its previous type, and afterwards is a User
    ''' theme.
    ''' </summary>
    Public Function SaveTheme(ByVal sCI As String, ByRef Render As UI.EasyRender.EasyRender) As Boolean
      Dim boRet As Boolean = False
      Try
        If Enabled Then
          ' Find on the CI key decides between updating a row and creating a new detached one.
          Dim dtRiga As DataRow = ThemeManagerTable.Rows.Find(sCI)
          Dim cINI As IniFile = Nothing
          If dtRiga Is Nothing Then
            dtRiga = ThemeManagerTable.NewRow()
            cINI = New IniFile()
          Else
            ' Starting from the stored INI keeps any keys that priSetValues does not write, such
            ' as the blending keys read by priGetValues, for a theme that already exists.
            cINI = IniFile.FromString(dtRiga("Data").ToString())
          End If
          If cINI IsNot Nothing AndAlso Me.priSetValues(cINI, Render) Then
            dtRiga("CI") = sCI
            dtRiga("Data") = cINI.ToString()
            ' Every theme saved here is marked as a user theme, which is the type that
            ' GetThemeList separates and the filter below keeps.
            dtRiga("flUtente") = ThemeType.User

            ' A new row is Detached until added; an existing row is already in the table and must
            ' not be added twice.
            If dtRiga.RowState = DataRowState.Detached Then ThemeManagerTable.Rows.Add(dtRiga)
            ' Sort and RowFilter change the table's shared DefaultView and remain set after this
            ' call, so other readers of DefaultView see only user themes sorted by name.
            ThemeManagerTable.DefaultView.Sort = " CI ASC "
            ThemeManagerTable.DefaultView.RowFilter = String.Format(" flUtente = {0} ", CByte(ThemeType.User))
            ' ToTable copies the filtered, sorted view into a new table, so only user themes are
            ' written out and system or locale themes are never persisted.
            Dim dtOnlyUser As DataTable = ThemeManagerTable.DefaultView.ToTable()

            ' With framework users the XML goes into the current user's configuration; otherwise
            ' it goes to the shared file at CustomThemeFileName. The in-memory row is already
            ' added before this point, so if writing fails the theme stays in the table while the
            ' method returns False.
            If BaseApp.Current.EventMan.UseFrameworkUsers Then
              'Salvataggio ASSOLUTO
              Using strWriter As New StringWriter()
                dtOnlyUser.WriteXml(strWriter)
                clUtente.CurrentUser.Configurazione(CONFIG_DATA) = strWriter.ToString()
              End Using
            Else
              'File Based
              dtOnlyUser.WriteXml(Me.CustomThemeFileName)
            End If

            ' Reached only after the row was stored in memory and written to its persistent store.
            boRet = True
          End If

        End If
      Catch ex As Exception
        BaseApp.Current.EventMan.Generate(599, ex)
        boRet = False
      End Try
      Return boRet

    End Function
    ''' <summary>
    ''' Writes the renderer as a complete INI document to the given stream. Theming must be enabled
    ''' and both arguments set, otherwise the result is False and nothing is written.
    ''' </summary>
    Public Function SaveTheme(ByRef strOUT As Stream, ByRef Render As UI.EasyRender.EasyRender) As Boolean
      Dim boRet As Boolean = False
      Try
        If Enabled AndAlso strOUT IsNot Nothing AndAlso Render IsNot Nothing Then
          ' A fresh INI holds only the keys priSetValues writes, so blending keys kept in a stored
          ' theme are not exported by this overload.
          Dim cINI As IniFile = New IniFile()
          If Me.priSetValues(cINI, Render) Then
            cINI.Save(strOUT)
            boRet = True
          End If
        End If
      Catch ex As Exception
        BaseApp.Current.EventMan.Generate(599, ex)
        boRet = False
      End Try
      Return boRet

    End Function

    ''' <summary>
    ''' Draws every renderer colour as a 16x16 swatch on a white bitmap, 12 per row with 2 pixels of
    ''' padding, so a palette can be edited in a paint program and read back with LoadPicture.
    ''' Returns Nothing if theming is disabled, the renderer is Nothing or drawing fails.
    ''' </summary>
    Public Function SavePicture(ByRef Render As UI.EasyRender.EasyRender) As Image
      Dim bmpRet As Image = Nothing
      Try
        If Enabled AndAlso Render IsNot Nothing Then
          ' priSetColorList yields 48 colours, so the grid holds four full rows of 12.
          Dim dicColor As IDictionary(Of String, Color) = Me.priSetColorList(Render)

          Dim nprSingleRowColorCount As Integer = 12
          ' Integer division already truncates, so Round changes nothing and one row is always
          ' added: 48 \ 12 + 1 gives 5 rows, the last one left white.
          Dim npcRowCount As Integer = Math.Round(CDec(dicColor.Count \ nprSingleRowColorCount)) + 1

          Dim sizeColorBMP As New Size(16, 16)
          Dim pad As Integer = 2

          ' Each column and row takes 16 pixels plus 2 of padding, and one extra padding closes
          ' the edge: width 12*16+12*2+2 = 218, height 5*16+5*2+2 = 92.
          Dim szW As Integer = nprSingleRowColorCount * sizeColorBMP.Width + (nprSingleRowColorCount * pad) + pad
          Dim szH As Integer = npcRowCount * sizeColorBMP.Height + (npcRowCount * pad) + pad

          Dim iX As Integer = 0
          Dim iY As Integer = 0
          bmpRet = New Bitmap(szW, szH)
          Using g As Graphics = Graphics.FromImage(bmpRet)
          ' The white background shows between swatches and in the spare row. A colour whose alpha
          ' is below 255 is drawn over this white, so its swatch holds the blended colour rather
          ' than the original.
          g.Clear(Color.White)
          For Each cValue As Color In dicColor.Values
            ' Column iX and row iY start at 2 + 18*index, so the 13th colour (iX 0, iY 1) lands at
            ' x 2, y 20.
            Dim pt As New Point((iX * sizeColorBMP.Width) + (iX * pad) + pad, (iY * sizeColorBMP.Height) + (iY * pad) + pad)
            Dim rect As New Rectangle(pt, sizeColorBMP)
            Using sb As New SolidBrush(cValue)
              g.FillRectangle(sb, rect)
            End Using

            iX += 1
            If iX >= nprSingleRowColorCount Then
              iX = 0
              iY += 1
            End If
          Next
          End Using
        End If
      Catch ex As Exception
        BaseApp.Current.EventMan.Generate(599, ex)
        bmpRet = Nothing
      End Try
      Return bmpRet

    End Function
    ''' <summary>
    ''' Reads colours back from a picture laid out as SavePicture draws it and applies them to the
    ''' renderer. The key order comes from priSetColorList, so the image must have been produced
    ''' with the same key list; non-colour settings of the renderer are left untouched.
    ''' </summary>
    Public Function LoadPicture(ByVal imaPalette As Image, ByRef Render As UI.EasyRender.EasyRender) As Boolean
      Dim boRet As Boolean = False
      Try
        ' Any Image that is not a Bitmap, such as a metafile, returns False without reading.
        If Enabled AndAlso Render IsNot Nothing AndAlso TypeOf imaPalette Is Bitmap Then
          Dim bmpPallete As Bitmap = TryCast(imaPalette, Bitmap)
          Dim dicColor As IDictionary(Of String, Color) = Me.priSetColorList(Render)
          ' Capacity 48 matches the number of keys priSetColorList produces.
          Dim dicColorNew As New Dictionary(Of String, Color)(48)

          Dim nprSingleRowColorCount As Integer = 12
          Dim npcRowCount As Integer = Math.Round(CDec(dicColor.Count \ nprSingleRowColorCount)) + 1

          Dim sizeColorBMP As New Size(16, 16)
          Dim pad As Integer = 2

          Dim iX As Integer = 0
          Dim iY As Integer = 0

          For Each cKey As String In dicColor.Keys
            ' Samples 2 pixels inside each swatch instead of its corner, so a slight shift or soft
            ' edge in an edited image still hits the colour: the first swatch at (2,2) is read at
            ' (4,4). An image smaller than the grid makes GetPixel throw, which ends in the Catch
            ' with False.
            Dim pt As New Point((iX * sizeColorBMP.Width) + (iX * pad) + pad + 2, (iY * sizeColorBMP.Height) + (iY * pad) + pad + 2)
            dicColorNew.Add(cKey, bmpPallete.GetPixel(pt.X, pt.Y))
            iX += 1
            If iX >= nprSingleRowColorCount Then
              iX = 0
              iY += 1
            End If
          Next


          ' Every key of the new dictionary comes from priSetColorList, so priGetColorList finds
          ' all of them. The renderer is applied right after, even before the result is checked.
          boRet = Me.priGetColorList(dicColorNew, Render)
          Render.Apply()
        Else
          boRet = False
        End If

      Catch ex As Exception
        BaseApp.Current.EventMan.Generate(599, ex)
        boRet = False
      End Try
      Return boRet
    End Function


    ''' <summary>
    ''' Accetta qualunque Control ma si preoccupa 
    ''' </summary>
    Public Sub ApplyApplicationStyle(ByVal ctrl As Control)
      ' Only controls implementing IAppWinStyle get colours; the gadget check below is separate,
      ' so a control implementing both interfaces receives both treatments.
      If TypeOf ctrl Is IAppWinStyle Then
        Dim iawsTemp As IAppWinStyle = DirectCast(ctrl, IAppWinStyle)
        ' All four colours come from the subclass, looked up once and reused for every title
        ' control.
        Dim cColorMain As Color = Me.ApplicationColor(ApplicationUIElement.BackGround)
        Dim cColorCapTop As Color = Me.ApplicationColor(ApplicationUIElement.CaptionBeginColor)
        Dim cColorCapBot As Color = Me.ApplicationColor(ApplicationUIElement.CaptionEndColor)
        Dim cColorBorder As Color = Me.ApplicationColor(ApplicationUIElement.ForeGround)

        Dim imaBG As Image = Me.ApplicationImage(ApplicationUIElement.BackGround)

        ' The perceived luminance of each colour is compared with that of DarkGray. Navy counts as
        ' dark, while Lime, Cyan and Yellow do not. Alpha is not considered.
        Dim boDarkColorMain As Boolean = priLuma(cColorMain) <= priLuma(Color.DarkGray)
        Dim boDarkColorHead As Boolean = priLuma(cColorCapBot) <= priLuma(Color.DarkGray)

        ' Header panels receive the caption gradient and border; any other title control receives
        ' the main background.
        If iawsTemp.TitleControls IsNot Nothing Then
          For Each cTmp As Control In iawsTemp.TitleControls
            ' White text is set only on a dark caption; on a light one the existing ForeColor is
            ' kept, not reset.
            If TypeOf cTmp Is ucHeaderPanel Then
              With DirectCast(cTmp, ucHeaderPanel)
                .CaptionBeginColor = cColorCapTop
                .CaptionEndColor = cColorCapBot
                .BorderColor = cColorBorder
                If boDarkColorHead Then .ForeColor = Color.White
              End With
            Else
              ' The background image, when the subclass supplies one, is tiled over the main
              ' colour.
              cTmp.BackColor = cColorMain
              If imaBG IsNot Nothing Then
                cTmp.BackgroundImage = imaBG
                cTmp.BackgroundImageLayout = ImageLayout.Tile
              End If
              If boDarkColorMain Then cTmp.ForeColor = Color.White

              ' Only direct children are made transparent so the parent's colour and image show
              ' through; deeper descendants keep their own colours.
              For Each cCtrlChild As Control In cTmp.Controls
                cCtrlChild.BackColor = Color.Transparent
                If boDarkColorMain Then cCtrlChild.ForeColor = Color.White
              Next

            End If
          Next

        End If


      End If
      ' The barber bar is only replaced when the subclass returns an image for Bar; with the base
      ' ApplicationImage it stays as it is.
      If TypeOf ctrl Is IAppWinStyleWithGadgets Then
        Dim img As Image = Me.ApplicationImage(ApplicationUIElement.Bar)
        If img IsNot Nothing Then
          ' CType is used for the cast, which here behaves like DirectCast because the TypeOf
          ' check above already holds.
          CType(ctrl, IAppWinStyleWithGadgets).BarberBar = img
        End If
      End If

    End Sub
    ''' <summary>
    ''' Formats a date with the format that the subclass gives for the element value 17 converted to
    ''' ApplicationUIElement.
    ''' </summary>
    Public Overridable Function ApplyApplicationDateFormat(ByVal dateSource As Date) As String
      Return ApplyApplicationDateFormat(dateSource, CType(17, ApplicationUIElement))
    End Function
    Public Overridable Function ApplyApplicationDateFormat(ByVal dateSource As Date, ByVal byStyle As ApplicationUIElement) As String
      Dim sFormat As String = Me.ApplicationDateFormat(byStyle)
      ' An empty or missing format falls back to the short date pattern of the current culture.
      If Not String.IsNullOrEmpty(sFormat) Then
        Return dateSource.ToString(sFormat)
      Else
        Return dateSource.ToShortDateString()
      End If

    End Function
    ''' <summary>
    ''' Calls SetWindowTheme through NativeMethods and returns its result. Any exception from the
    ''' call is swallowed and 0 is returned.
    ''' </summary>
    Public Function NativeAPISetWindowTheme(ByVal hwnd As IntPtr, ByVal pszSubAppName As String, ByVal pszSubIdList As String) As Integer
      Dim hr As Integer = 0
      Try
        ' Passing Nothing for the sub-app name and id list leaves those parts to the system; the
        ' values are handed on unchanged.
        hr = NativeMethods.SetWindowTheme(hwnd, pszSubAppName, pszSubIdList)
      Catch ex As Exception

      End Try
      Return hr
    End Function
#Region "Funzioni di Importazione"
    ''' <summary>
    ''' Finds ToolStripRenderer types marked with CALVIVANCustomToolStripRendererAttribute in the
    ''' assembly and adds one row per attribute, keyed by its Descrizione. Returns True only if at
    ''' least one new row was added.
    ''' </summary>
    Protected Function proImportLibraryFromAssemblies(ByVal asm As Assembly) As Boolean
      Dim boRet As Boolean = False
      Dim dicExceptions As Dictionary(Of CALVIVANCustomToolStripRendererAttribute, Type) = Nothing
      Dim dicExceptionsNoLocales As Dictionary(Of CALVIVANCustomToolStripRendererAttribute, Type) = Nothing

      ' GetTypes can throw ReflectionTypeLoadException when some types fail to load; the public
      ' caller catches or rethrows it depending on boThrow.
      Dim lTypes As Type() = asm.GetTypes()

      For Each tmp As Type In lTypes
        'Ricerca della Classe
        Dim lAttributes As CALVIVANCustomToolStripRendererAttribute() = DirectCast(Attribute.GetCustomAttributes(tmp, GetType(CALVIVANCustomToolStripRendererAttribute), False), CALVIVANCustomToolStripRendererAttribute())
        ' Types without the attribute are skipped. A type carrying the attribute but not deriving
        ' from ToolStripRenderer is ignored by the check below.
        If lAttributes IsNot Nothing AndAlso lAttributes.Length > 0 Then
          For Each att As CALVIVANCustomToolStripRendererAttribute In lAttributes
            'Se la classe possiede un attributo di dichiarazione di un renderer ToolStrip e se ha 
            'definito una Localizzazione lo inserisce in una cache sicura anche prima di provare
            'ad istanziarlo.
            If att IsNot Nothing AndAlso GetType(ToolStripRenderer).IsAssignableFrom(tmp) Then
              'Dichiarazione LOCALE?
              If String.IsNullOrEmpty(att.Localizzazione) Then
                ' Attributes with no Localizzazione go into one dictionary, attributes whose
                ' Localizzazione matches BaseApp.Localisation ignoring case go into another, and
                ' attributes for any other locale are dropped. The dictionaries are keyed by
                ' attribute instance, so ContainsKey relies on Attribute.Equals, which compares
                ' field values: a second type with an identical attribute is skipped.
                If dicExceptionsNoLocales Is Nothing Then
                  dicExceptionsNoLocales = New Dictionary(Of CALVIVANCustomToolStripRendererAttribute, Type) From {{att, tmp}}
                ElseIf Not dicExceptionsNoLocales.ContainsKey(att) Then
                  dicExceptionsNoLocales.Add(att, tmp)
                End If

              ElseIf att.Localizzazione.ToLowerInvariant() = BaseApp.Localisation.ToLowerInvariant() Then
                If dicExceptions Is Nothing Then
                  dicExceptions = New Dictionary(Of CALVIVANCustomToolStripRendererAttribute, Type) From {{att, tmp}}
                ElseIf Not dicExceptions.ContainsKey(att) Then
                  dicExceptions.Add(att, tmp)
                End If

              End If


            End If

          Next
        End If

      Next
      ' If any renderer matches the current locale, only those are imported and all non-localised
      ' ones are dropped; otherwise the non-localised ones are used.
      Dim dicReturn As Dictionary(Of CALVIVANCustomToolStripRendererAttribute, Type) = If(dicExceptions Is Nothing, dicExceptionsNoLocales, dicExceptions)

      If dicReturn IsNot Nothing AndAlso dicReturn.Count > 0 Then
        Dim dtTable As DataTable = Me.ThemeManagerTable
        For Each cKvp As KeyValuePair(Of CALVIVANCustomToolStripRendererAttribute, Type) In dicReturn
          Dim att As CALVIVANCustomToolStripRendererAttribute = cKvp.Key
          Dim sDescr As String = att.Descrizione
          ' An existing row with the same CI is never replaced, so locale rows and rows from
          ' earlier assemblies win; among several attributes with the same Descrizione, the first
          ' one enumerated is kept.
          If dtTable.Rows.Find(sDescr) Is Nothing Then
            Dim dtNewRow As DataRow = dtTable.NewRow()
            dtNewRow("CI") = sDescr
            ' Data stores the Type itself, not text; LoadTheme instantiates it only when flUtente
            ' is SystemType.
            dtNewRow("Data") = cKvp.Value
            ' The type comes from the attribute, so an attribute whose flUtente is not SystemType
            ' makes LoadTheme read the Type as INI text.
            dtNewRow("flUtente") = att.flUtente
            dtTable.Rows.Add(dtNewRow)
            boRet = True
          End If
        Next
      End If

      Return boRet
    End Function
#End Region

#Region "IO"

    ''' <summary>
    ''' Copies INI values into the renderer. Each key is read with the renderer's current value as
    ''' default, so absent keys keep their current value. Colours are stored as ARGB integers:
    ''' opaque white is -1 and opaque red is -65536.
    ''' </summary>
    Private Function priGetValues(ByRef cINI As IniFile, ByRef Render As UI.EasyRender.EasyRender) As Boolean
      Const EC_SECTION_NAME As String = "EasyRender"

      With Render
        ' Values are converted with CBool, CInt and CSng; an unreadable value throws
        ' InvalidCastException, and the properties set before it keep their new values.
        .AlterColor = CBool(cINI(EC_SECTION_NAME)("AlterColor", .AlterColor.ToString()))
        .NaviBarLayout = CInt(cINI(EC_SECTION_NAME)("NaviBarLayout", CStr(.NaviBarLayout)))
        ' Color.FromArgb with one integer rebuilds alpha and channels exactly as ToArgb packed
        ' them, so colours round-trip without loss.
        .OverrideColor = Color.FromArgb(CInt(cINI(EC_SECTION_NAME)("OverrideColor", .OverrideColor.ToArgb().ToString())))
        .RoundedEdges = CBool(cINI(EC_SECTION_NAME)("RoundedEdges", .RoundedEdges.ToString()))
        .SmoothText = CBool(cINI(EC_SECTION_NAME)("SmoothText", .SmoothText.ToString()))
        .TooltipCssClass = cINI(EC_SECTION_NAME)("TooltipCssClass", .TooltipCssClass)

        With .Panels
          Const EC_SECTION_NAME_TMP As String = "Panels"
          ' Angles are written with ToString and read with CSng, both in the current culture, so a
          ' file written under one decimal separator may not read the same under another.
          .BackgroundAngle = CSng(cINI(EC_SECTION_NAME_TMP)("BackgroundAngle", .BackgroundAngle.ToString()))
          .ContentPanelBottom = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("ContentPanelBottom", .ContentPanelBottom.ToArgb().ToString())))
          .ContentPanelTop = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("ContentPanelTop", .ContentPanelTop.ToArgb().ToString())))
          .Mode = CType(CInt(cINI(EC_SECTION_NAME_TMP)("Mode", CInt(.Mode).ToString())), SmoothingMode)
          .PanelInheritance = CBool(cINI(EC_SECTION_NAME_TMP)("PanelInheritance", .PanelInheritance.ToString()))
        End With

        With .SplitButton
          Const EC_SECTION_NAME_TMP As String = "SplitButton"
          .ArrowColor = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("ArrowColor", .ArrowColor.ToArgb().ToString())))
          .ArrowDisplay = CType(CInt(cINI(EC_SECTION_NAME_TMP)("ArrowDisplay", CInt(.ArrowDisplay).ToString())), ArrowDisplay)
          .BackgroundAngle = CSng(cINI(EC_SECTION_NAME_TMP)("BackgroundAngle", .BackgroundAngle.ToString()))
          .BlendOptions = CType(CInt(cINI(EC_SECTION_NAME_TMP)("BlendOptions", CInt(.BlendOptions).ToString())), BlendRender)
          .BorderAngle = CSng(cINI(EC_SECTION_NAME_TMP)("BorderAngle", .BorderAngle.ToString()))
          .BorderBottom = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("BorderBottom", .BorderBottom.ToArgb().ToString())))
          .BorderTop = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("BorderTop", .BorderTop.ToArgb().ToString())))
          .ClickBackgroundBottom = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("ClickBackgroundBottom", .ClickBackgroundBottom.ToArgb().ToString())))
          .ClickBackgroundTop = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("ClickBackgroundTop", .ClickBackgroundTop.ToArgb().ToString())))
          .HoverBackgroundBottom = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("HoverBackgroundBottom", .HoverBackgroundBottom.ToArgb().ToString())))
          .HoverBackgroundTop = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("HoverBackgroundTop", .HoverBackgroundTop.ToArgb().ToString())))
          .InnerBorder = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("InnerBorder", .InnerBorder.ToArgb().ToString())))
          ' The four blending lists default to empty strings and are never written by
          ' priSetValues, so they only reach a renderer from INI text written elsewhere or kept in
          ' a stored theme.
          .CustomBlending(cINI(EC_SECTION_NAME_TMP)("BorderPositions", String.Empty),
                         cINI(EC_SECTION_NAME_TMP)("BorderFactors", String.Empty),
                         cINI(EC_SECTION_NAME_TMP)("BackPositions", String.Empty),
                         cINI(EC_SECTION_NAME_TMP)("BackFactors", String.Empty))
        End With

        With .StatusBar
          Const EC_SECTION_NAME_TMP As String = "StatusBar"
          .BackgroundAngle = CSng(cINI(EC_SECTION_NAME_TMP)("BackgroundAngle", .BackgroundAngle.ToString()))
          .BackgroundBottom = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("BackgroundBottom", .BackgroundBottom.ToArgb().ToString())))
          .BackgroundTop = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("BackgroundTop", .BackgroundTop.ToArgb().ToString())))
          .DarkBorder = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("DarkBorder", .DarkBorder.ToArgb().ToString())))
          .GripBottom = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("GripBottom", .GripBottom.ToArgb().ToString())))
          .GripSpacing = CInt(cINI(EC_SECTION_NAME_TMP)("GripSpacing", .GripSpacing.ToString()))
          .GripTop = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("GripTop", .GripTop.ToArgb().ToString())))
          .LightBorder = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("LightBorder", .LightBorder.ToArgb().ToString())))
          .CustomBlending(cINI(EC_SECTION_NAME_TMP)("BorderPositions", String.Empty),
                         cINI(EC_SECTION_NAME_TMP)("BorderFactors", String.Empty),
                         cINI(EC_SECTION_NAME_TMP)("BackPositions", String.Empty),
                         cINI(EC_SECTION_NAME_TMP)("BackFactors", String.Empty))
        End With


        ' NaviBar
        With .Toolstrip
          Const EC_SECTION_NAME_TMP As String = "Toolstrip"
          .BackgroundAngle = CSng(cINI(EC_SECTION_NAME_TMP)("BackgroundAngle", .BackgroundAngle.ToString()))
          .BackgroundBottom = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("BackgroundBottom", .BackgroundBottom.ToArgb().ToString())))
          .BackgroundTop = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("BackgroundTop", .BackgroundTop.ToArgb().ToString())))
          .BorderAngle = CSng(cINI(EC_SECTION_NAME_TMP)("BorderAngle", .BorderAngle.ToString()))
          .BorderBottom = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("BorderBottom", .BorderBottom.ToArgb().ToString())))
          .BorderTop = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("BorderTop", .BorderTop.ToArgb().ToString())))
          .Curve = CInt(cINI(EC_SECTION_NAME_TMP)("Curve", .Curve.ToString()))

          .CustomBlending(cINI(EC_SECTION_NAME_TMP)("BorderPositions", String.Empty),
                         cINI(EC_SECTION_NAME_TMP)("BorderFactors", String.Empty),
                         cINI(EC_SECTION_NAME_TMP)("BackPositions", String.Empty),
                         cINI(EC_SECTION_NAME_TMP)("BackFactors", String.Empty))

        End With

        With .ToolstripButton
          Const EC_SECTION_NAME_TMP As String = "ToolstripButton"
          .BackgroundAngle = CSng(cINI(EC_SECTION_NAME_TMP)("BackgroundAngle", .BackgroundAngle.ToString()))
          .BlendOptions = CType(CInt(cINI(EC_SECTION_NAME_TMP)("BlendOptions", CInt(.BlendOptions).ToString())), BlendRender)
          .BorderAngle = CSng(cINI(EC_SECTION_NAME_TMP)("BorderAngle", .BorderAngle.ToString()))
          .BorderBottom = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("BorderBottom", .BorderBottom.ToArgb().ToString())))
          .BorderTop = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("BorderTop", .BorderTop.ToArgb().ToString())))
          .ClickBackgroundBottom = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("ClickBackgroundBottom", .ClickBackgroundBottom.ToArgb().ToString())))
          .ClickBackgroundTop = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("ClickBackgroundTop", .ClickBackgroundTop.ToArgb().ToString())))

          .Curve = CInt(cINI(EC_SECTION_NAME_TMP)("Curve", .Curve.ToString()))
          .HoverBackgroundBottom = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("HoverBackgroundBottom", .HoverBackgroundBottom.ToArgb().ToString())))
          .HoverBackgroundTop = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("HoverBackgroundTop", .HoverBackgroundTop.ToArgb().ToString())))
          .InnerBorder = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("InnerBorder", .InnerBorder.ToArgb().ToString())))


          .CustomBlending(cINI(EC_SECTION_NAME_TMP)("BorderPositions", String.Empty),
                         cINI(EC_SECTION_NAME_TMP)("BorderFactors", String.Empty),
                         cINI(EC_SECTION_NAME_TMP)("BackPositions", String.Empty),
                         cINI(EC_SECTION_NAME_TMP)("BackFactors", String.Empty))

        End With

        With .ToolstripControls
          Const EC_SECTION_NAME_TMP As String = "ToolstripControls"

          .GripDistance = CInt(cINI(EC_SECTION_NAME_TMP)("GripDistance", .GripDistance.ToString()))
          .GripShadow = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("GripShadow", .GripShadow.ToArgb().ToString())))
          .GripStyle = CType(CInt(cINI(EC_SECTION_NAME_TMP)("GripStyle", CInt(.GripStyle).ToString())), GripType)
          .GripTop = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("GripTop", .GripTop.ToArgb().ToString())))
          .SeperatorDark = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("SeperatorDark", .SeperatorDark.ToArgb().ToString())))
          .SeperatorHeight = CInt(cINI(EC_SECTION_NAME_TMP)("SeperatorHeight", .SeperatorHeight.ToString()))
          .SeperatorLight = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("SeperatorLight", .SeperatorLight.ToArgb().ToString())))
        End With


        With .DropDownButton
          Const EC_SECTION_NAME_TMP As String = "DropDownButton"
          .BackgroundAngle = CSng(cINI(EC_SECTION_NAME_TMP)("BackgroundAngle", .BackgroundAngle.ToString()))
          .BlendOptions = CType(CInt(cINI(EC_SECTION_NAME_TMP)("BlendOptions", CInt(.BlendOptions).ToString())), BlendRender)
          .BorderAngle = CSng(cINI(EC_SECTION_NAME_TMP)("BorderAngle", .BorderAngle.ToString()))
          .BorderBottom = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("BorderBottom", .BorderBottom.ToArgb().ToString())))
          .BorderTop = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("BorderTop", .BorderTop.ToArgb().ToString())))

          .Curve = CInt(cINI(EC_SECTION_NAME_TMP)("Curve", .Curve.ToString()))
          .HoverBackgroundBottom = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("HoverBackgroundBottom", .HoverBackgroundBottom.ToArgb().ToString())))
          .HoverBackgroundTop = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("HoverBackgroundTop", .HoverBackgroundTop.ToArgb().ToString())))
          .InnerBorder = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("InnerBorder", .InnerBorder.ToArgb().ToString())))

          .CustomBlending(cINI(EC_SECTION_NAME_TMP)("BorderPositions", String.Empty),
                         cINI(EC_SECTION_NAME_TMP)("BorderFactors", String.Empty),
                         cINI(EC_SECTION_NAME_TMP)("BackPositions", String.Empty),
                         cINI(EC_SECTION_NAME_TMP)("BackFactors", String.Empty))

        End With


        With .MenuStrip
          Const EC_SECTION_NAME_TMP As String = "MenuStrip"

          .BackgroundBottom = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("BackgroundBottom", .BackgroundBottom.ToArgb().ToString())))
          .BackgroundInheritence = CType(CInt(cINI(EC_SECTION_NAME_TMP)("BackgroundInheritence", CInt(.BackgroundInheritence).ToString())), InheritenceType)
          .BackgroundTop = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("BackgroundTop", .BackgroundTop.ToArgb().ToString())))

          .MarginBorder = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("MarginBorder", .MarginBorder.ToArgb().ToString())))
          .MarginLeft = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("MarginLeft", .MarginLeft.ToArgb().ToString())))
          .MarginRight = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("MarginRight", .MarginRight.ToArgb().ToString())))

          .MenuBorderDark = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("MenuBorderDark", .MenuBorderDark.ToArgb().ToString())))
          .MenuBorderLight = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("MenuBorderLight", .MenuBorderLight.ToArgb().ToString())))
          .MenustripButtonBackground = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("MenustripButtonBackground", .MenustripButtonBackground.ToArgb().ToString())))
          .MenustripButtonBorder = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("MenustripButtonBorder", .MenustripButtonBorder.ToArgb().ToString())))
          .SeperatorDark = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("SeperatorDark", .SeperatorDark.ToArgb().ToString())))
          .SeperatorInset = CInt(cINI(EC_SECTION_NAME_TMP)("SeperatorInset", .SeperatorInset.ToString()))
          .SeperatorLight = Color.FromArgb(CInt(cINI(EC_SECTION_NAME_TMP)("SeperatorLight", .SeperatorLight.ToArgb().ToString())))

        End With


      End With
      ' Always True; failures surface only as exceptions, which the load methods catch.
      Return True
    End Function
    ''' <summary>
    ''' Writes the renderer into INI sections using the same section and key names as priGetValues,
    ''' which is what makes a save and load round trip. A new key must be added to both methods.
    ''' </summary>
    Private Function priSetValues(ByRef cINI As IniFile, ByRef Render As UI.EasyRender.EasyRender) As Boolean
      Const EC_SECTION_NAME As String = "EasyRender"
      With Render
        ' Booleans are written as True or False, which CBool reads back; enums are written as
        ' their integer values.
        cINI(EC_SECTION_NAME)("AlterColor") = .AlterColor.ToString()
        cINI(EC_SECTION_NAME)("NaviBarLayout") = CStr(.NaviBarLayout)
        cINI(EC_SECTION_NAME)("OverrideColor") = .OverrideColor.ToArgb().ToString()
        cINI(EC_SECTION_NAME)("RoundedEdges") = .RoundedEdges.ToString()
        cINI(EC_SECTION_NAME)("SmoothText") = .SmoothText.ToString()
        cINI(EC_SECTION_NAME)("TooltipCssClass") = .TooltipCssClass

        With .Panels
          Const EC_SECTION_NAME_TMP As String = "Panels"
          cINI(EC_SECTION_NAME_TMP)("BackgroundAngle") = .BackgroundAngle.ToString()
          cINI(EC_SECTION_NAME_TMP)("ContentPanelBottom") = .ContentPanelBottom.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("ContentPanelTop") = .ContentPanelTop.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("Mode") = CInt(.Mode).ToString()
          cINI(EC_SECTION_NAME_TMP)("PanelInheritance") = .PanelInheritance.ToString()
        End With

        With .SplitButton
          Const EC_SECTION_NAME_TMP As String = "SplitButton"
          cINI(EC_SECTION_NAME_TMP)("ArrowColor") = .ArrowColor.ToArgb.ToString
          cINI(EC_SECTION_NAME_TMP)("ArrowDisplay") = CInt(.ArrowDisplay).ToString
          cINI(EC_SECTION_NAME_TMP)("BackgroundAngle") = .BackgroundAngle.ToString
          cINI(EC_SECTION_NAME_TMP)("BlendOptions") = CInt(.BlendOptions).ToString
          cINI(EC_SECTION_NAME_TMP)("BorderAngle") = .BorderAngle.ToString
          cINI(EC_SECTION_NAME_TMP)("BorderBottom") = .BorderBottom.ToArgb.ToString
          cINI(EC_SECTION_NAME_TMP)("BorderTop") = .BorderTop.ToArgb.ToString
          cINI(EC_SECTION_NAME_TMP)("ClickBackgroundBottom") = .ClickBackgroundBottom.ToArgb.ToString
          cINI(EC_SECTION_NAME_TMP)("ClickBackgroundTop") = .ClickBackgroundTop.ToArgb.ToString
          cINI(EC_SECTION_NAME_TMP)("HoverBackgroundBottom") = .HoverBackgroundBottom.ToArgb.ToString
          cINI(EC_SECTION_NAME_TMP)("HoverBackgroundTop") = .HoverBackgroundTop.ToArgb.ToString
          cINI(EC_SECTION_NAME_TMP)("InnerBorder") = .InnerBorder.ToArgb.ToString

        End With

        With .StatusBar
          Const EC_SECTION_NAME_TMP As String = "StatusBar"

          cINI(EC_SECTION_NAME_TMP)("BackgroundAngle") = .BackgroundAngle.ToString()
          cINI(EC_SECTION_NAME_TMP)("BackgroundBottom") = .BackgroundBottom.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("BackgroundTop") = .BackgroundTop.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("DarkBorder") = .DarkBorder.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("GripBottom") = .GripBottom.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("GripSpacing") = .GripSpacing.ToString()
          cINI(EC_SECTION_NAME_TMP)("GripTop") = .GripTop.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("LightBorder") = .LightBorder.ToArgb().ToString()

        End With

        With .Toolstrip
          Const EC_SECTION_NAME_TMP As String = "Toolstrip"

          cINI(EC_SECTION_NAME_TMP)("BackgroundAngle") = .BackgroundAngle.ToString()
          cINI(EC_SECTION_NAME_TMP)("BackgroundBottom") = .BackgroundBottom.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("BackgroundTop") = .BackgroundTop.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("BorderAngle") = .BorderAngle.ToString()
          cINI(EC_SECTION_NAME_TMP)("BorderBottom") = .BorderBottom.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("BorderTop") = .BorderTop.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("Curve") = .Curve.ToString()
        End With


        With .ToolstripButton
          Const EC_SECTION_NAME_TMP As String = "ToolstripButton"

          cINI(EC_SECTION_NAME_TMP)("BackgroundAngle") = .BackgroundAngle.ToString()
          cINI(EC_SECTION_NAME_TMP)("BlendOptions") = CInt(.BlendOptions).ToString()
          cINI(EC_SECTION_NAME_TMP)("BorderAngle") = .BorderAngle.ToString()
          cINI(EC_SECTION_NAME_TMP)("BorderBottom") = .BorderBottom.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("BorderTop") = .BorderTop.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("ClickBackgroundBottom") = .ClickBackgroundBottom.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("ClickBackgroundTop") = .ClickBackgroundTop.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("Curve") = .Curve.ToString()
          cINI(EC_SECTION_NAME_TMP)("HoverBackgroundBottom") = .HoverBackgroundBottom.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("HoverBackgroundTop") = .HoverBackgroundTop.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("InnerBorder") = .InnerBorder.ToArgb().ToString()

        End With

        With .ToolstripControls
          Const EC_SECTION_NAME_TMP As String = "ToolstripControls"

          cINI(EC_SECTION_NAME_TMP)("GripDistance") = .GripDistance.ToString()
          cINI(EC_SECTION_NAME_TMP)("GripShadow") = .GripShadow.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("GripStyle") = CInt(.GripStyle).ToString()
          cINI(EC_SECTION_NAME_TMP)("GripTop") = .GripTop.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("SeperatorDark") = .SeperatorDark.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("SeperatorHeight") = .SeperatorHeight.ToString()
          cINI(EC_SECTION_NAME_TMP)("SeperatorLight") = .SeperatorLight.ToArgb().ToString()
        End With

        With .DropDownButton
          Const EC_SECTION_NAME_TMP As String = "DropDownButton"
          cINI(EC_SECTION_NAME_TMP)("BackgroundAngle") = .BackgroundAngle.ToString()
          cINI(EC_SECTION_NAME_TMP)("BlendOptions") = CInt(.BlendOptions).ToString()
          cINI(EC_SECTION_NAME_TMP)("BorderAngle") = .BorderAngle.ToString()
          cINI(EC_SECTION_NAME_TMP)("BorderBottom") = .BorderBottom.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("BorderTop") = .BorderTop.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("Curve") = .Curve.ToString()
          cINI(EC_SECTION_NAME_TMP)("HoverBackgroundBottom") = .HoverBackgroundBottom.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("HoverBackgroundTop") = .HoverBackgroundTop.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("InnerBorder") = .InnerBorder.ToArgb().ToString()

        End With

        With .MenuStrip
          Const EC_SECTION_NAME_TMP As String = "MenuStrip"
          cINI(EC_SECTION_NAME_TMP)("BackgroundBottom") = .BackgroundBottom.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("BackgroundInheritence") = CInt(.BackgroundInheritence).ToString()
          cINI(EC_SECTION_NAME_TMP)("BackgroundTop") = .BackgroundTop.ToArgb().ToString()

          cINI(EC_SECTION_NAME_TMP)("MarginBorder") = .MarginBorder.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("MarginLeft") = .MarginLeft.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("MarginRight") = .MarginRight.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("MenuBorderDark") = .MenuBorderDark.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("MenuBorderLight") = .MenuBorderLight.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("MenustripButtonBackground") = .MenustripButtonBackground.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("MenustripButtonBorder") = .MenustripButtonBorder.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("SeperatorDark") = .SeperatorDark.ToArgb().ToString()
          cINI(EC_SECTION_NAME_TMP)("SeperatorInset") = .SeperatorInset.ToString()
          cINI(EC_SECTION_NAME_TMP)("SeperatorLight") = .SeperatorLight.ToArgb().ToString()

        End With

      End With
      ' Always True; callers treat False as failure, but this method never returns it.
      Return True
    End Function


    ''' <summary>
    ''' Flattens every colour of the renderer into a dictionary keyed "Section.Property", giving 48
    ''' entries. The insertion order defines the swatch order used by SavePicture and LoadPicture,
    ''' so adding, removing or reordering entries changes which swatch belongs to which property.
    ''' </summary>
    Private Function priSetColorList(ByRef Render As UI.EasyRender.EasyRender) As IDictionary(Of String, Color)
      ' Capacity 48 equals the number of Add calls below; each key is unique, as Add throws on a
      ' duplicate.
      Dim dicColorTable As New Dictionary(Of String, Color)(48)
      Const EC_SECTION_NAME As String = "EasyRender"
      With Render
        dicColorTable.Add(EC_SECTION_NAME & ".OverrideColor", .OverrideColor)
        With .Panels
          Const EC_SECTION_NAME_TMP As String = "Panels"
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".ContentPanelBottom", .ContentPanelBottom)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".ContentPanelTop", .ContentPanelTop)
        End With

        With .SplitButton
          Const EC_SECTION_NAME_TMP As String = "SplitButton"
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".ArrowColor", .ArrowColor)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".BorderBottom", .BorderBottom)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".BorderTop", .BorderTop)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".ClickBackgroundBottom", .ClickBackgroundBottom)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".ClickBackgroundTop", .ClickBackgroundTop)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".HoverBackgroundBottom", .HoverBackgroundBottom)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".HoverBackgroundTop", .HoverBackgroundTop)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".InnerBorder", .InnerBorder)
        End With

        With .StatusBar
          Const EC_SECTION_NAME_TMP As String = "StatusBar"

          dicColorTable.Add(EC_SECTION_NAME_TMP & ".BackgroundBottom", .BackgroundBottom)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".BackgroundTop", .BackgroundTop)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".DarkBorder", .DarkBorder)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".GripBottom", .GripBottom)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".GripTop", .GripTop)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".LightBorder", .LightBorder)
        End With

        ' NaviBar
        With .Toolstrip
          Const EC_SECTION_NAME_TMP As String = "Toolstrip"
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".BackgroundBottom", .BackgroundBottom)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".BackgroundTop", .BackgroundTop)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".BorderBottom", .BorderBottom)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".BorderTop", .BorderTop)
        End With

        With .ToolstripButton
          Const EC_SECTION_NAME_TMP As String = "ToolstripButton"
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".BorderBottom", .BorderBottom)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".BorderTop", .BorderTop)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".ClickBackgroundBottom", .ClickBackgroundBottom)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".ClickBackgroundTop", .ClickBackgroundTop)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".HoverBackgroundBottom", .HoverBackgroundBottom)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".HoverBackgroundTop", .HoverBackgroundTop)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".InnerBorder", .InnerBorder)
        End With

        With .ToolstripControls
          Const EC_SECTION_NAME_TMP As String = "ToolstripControls"
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".GripShadow", .GripShadow)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".GripTop", .GripTop)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".SeperatorDark", .SeperatorDark)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".SeperatorLight", .SeperatorLight)
        End With

        With .DropDownButton
          Const EC_SECTION_NAME_TMP As String = "DropDownButton"
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".BorderBottom", .BorderBottom)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".BorderTop", .BorderTop)

          dicColorTable.Add(EC_SECTION_NAME_TMP & ".HoverBackgroundBottom", .HoverBackgroundBottom)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".HoverBackgroundTop", .HoverBackgroundTop)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".InnerBorder", .InnerBorder)

        End With

        With .MenuStrip
          Const EC_SECTION_NAME_TMP As String = "MenuStrip"
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".BackgroundBottom", .BackgroundBottom)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".BackgroundTop", .BackgroundTop)

          dicColorTable.Add(EC_SECTION_NAME_TMP & ".MarginBorder", .MarginBorder)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".MarginLeft", .MarginLeft)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".MarginRight", .MarginRight)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".MenuBorderDark", .MenuBorderDark)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".MenuBorderLight", .MenuBorderLight)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".MenustripButtonBackground", .MenustripButtonBackground)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".MenustripButtonBorder", .MenustripButtonBorder)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".SeperatorDark", .SeperatorDark)
          dicColorTable.Add(EC_SECTION_NAME_TMP & ".SeperatorLight", .SeperatorLight)

        End With

      End With
      Return dicColorTable
    End Function


    ''' <summary>
    ''' Writes colours from the dictionary back into the renderer using the same keys as
    ''' priSetColorList.
    ''' </summary>
    Private Function priGetColorList(ByRef dicColorTable As IDictionary(Of String, Color), ByVal Render As UI.EasyRender.EasyRender) As Boolean
      Const EC_SECTION_NAME As String = "EasyRender"
      With Render

        ' A property passed ByRef in Visual Basic is copied back after the call, and TryGetValue
        ' sets its argument to Color.Empty when the key is missing, so every key must be present
        ' or the property ends up Color.Empty.
        dicColorTable.TryGetValue(EC_SECTION_NAME & ".OverrideColor", .OverrideColor)

        With .Panels
          Const EC_SECTION_NAME_TMP As String = "Panels"
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".ContentPanelBottom", .ContentPanelBottom)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".ContentPanelTop", .ContentPanelTop)
        End With

        With .SplitButton
          Const EC_SECTION_NAME_TMP As String = "SplitButton"
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".ArrowColor", .ArrowColor)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".BorderBottom", .BorderBottom)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".BorderTop", .BorderTop)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".ClickBackgroundBottom", .ClickBackgroundBottom)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".ClickBackgroundTop", .ClickBackgroundTop)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".HoverBackgroundBottom", .HoverBackgroundBottom)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".HoverBackgroundTop", .HoverBackgroundTop)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".InnerBorder", .InnerBorder)
        End With

        With .StatusBar
          Const EC_SECTION_NAME_TMP As String = "StatusBar"
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".BackgroundBottom", .BackgroundBottom)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".BackgroundTop", .BackgroundTop)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".DarkBorder", .DarkBorder)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".GripBottom", .GripBottom)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".GripTop", .GripTop)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".LightBorder", .LightBorder)
        End With

        With .Toolstrip
          Const EC_SECTION_NAME_TMP As String = "Toolstrip"
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".BackgroundBottom", .BackgroundBottom)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".BackgroundTop", .BackgroundTop)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".BorderBottom", .BorderBottom)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".BorderTop", .BorderTop)
        End With


        With .ToolstripButton
          Const EC_SECTION_NAME_TMP As String = "ToolstripButton"
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".BorderBottom", .BorderBottom)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".BorderTop", .BorderTop)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".ClickBackgroundBottom", .ClickBackgroundBottom)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".ClickBackgroundTop", .ClickBackgroundTop)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".HoverBackgroundBottom", .HoverBackgroundBottom)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".HoverBackgroundTop", .HoverBackgroundTop)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".InnerBorder", .InnerBorder)
        End With

        With .ToolstripControls
          Const EC_SECTION_NAME_TMP As String = "ToolstripControls"
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".GripShadow", .GripShadow)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".GripTop", .GripTop)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".SeperatorDark", .SeperatorDark)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".SeperatorLight", .SeperatorLight)
        End With

        With .DropDownButton
          Const EC_SECTION_NAME_TMP As String = "DropDownButton"
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".BorderBottom", .BorderBottom)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".BorderTop", .BorderTop)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".HoverBackgroundBottom", .HoverBackgroundBottom)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".HoverBackgroundTop", .HoverBackgroundTop)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".InnerBorder", .InnerBorder)

        End With

        With .MenuStrip
          Const EC_SECTION_NAME_TMP As String = "MenuStrip"
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".BackgroundBottom", .BackgroundBottom)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".BackgroundTop", .BackgroundTop)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".MarginBorder", .MarginBorder)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".MarginLeft", .MarginLeft)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".MarginRight", .MarginRight)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".MenuBorderDark", .MenuBorderDark)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".MenuBorderLight", .MenuBorderLight)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".MenustripButtonBackground", .MenustripButtonBackground)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".MenustripButtonBorder", .MenustripButtonBorder)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".SeperatorDark", .SeperatorDark)
          dicColorTable.TryGetValue(EC_SECTION_NAME_TMP & ".SeperatorLight", .SeperatorLight)

        End With

      End With
      ' Always True; the return value carries no information about missing keys.
      Return True
    End Function


#End Region

    ''' <summary>
    ''' Weighted sum of the channels; the weights add up to 1, so the result ranges from 0 to 255
    ''' and a grey returns its own channel value: DarkGray (169,169,169) gives 169, while pure red
    ''' gives about 54 and so counts as dark.
    ''' </summary>
    Private Shared Function priLuma(ByVal c As Color) As Double
      Return 0.2126 * c.R + 0.7152 * c.G + 0.0722 * c.B
    End Function

    ''' <summary>
    ''' Builds the theme table and fills it from three sources in a fixed order: locale rows, then
    ''' assembly renderers that only add missing names, then the custom file that overwrites names
    ''' it contains.
    ''' </summary>
    Private Sub priInitTable()
      ' Creazione della Tabella 
      tableThemes = New DataTable("ThemeManager")
      ' CI is the primary key and cannot be null; Rows.Find and LoadDataRow depend on it.
      Dim colCI As DataColumn = tableThemes.Columns.Add("CI", GetType(String))
      ' Data is typed Object so it can hold either INI text or a Type object from an assembly.
      Dim colDt As DataColumn = tableThemes.Columns.Add("Data", GetType(Object))
      Dim coGT As DataColumn = tableThemes.Columns.Add("flUtente", GetType(Byte))
      ' flUtente is required as well, so every row source must supply a type.
      colCI.AllowDBNull = False
      coGT.AllowDBNull = False
      tableThemes.PrimaryKey = New DataColumn() {colCI}
      ' tableThemes is already assigned above, so the import calls below that read
      ' ThemeManagerTable get this table instead of re-entering this method.
      If Enabled Then
        For Each rowTheme As DataRow In BaseApp.Current.LocaleDataSet.Tables("ThemeManager").Rows
          If Not rowTheme.IsNull("CI") Then
            Dim dtRowTheme As DataRow = tableThemes.NewRow()
            dtRowTheme(colCI) = rowTheme("CI")
            ' DBNull in Data becomes an empty string, and every locale row is typed SystemIni
            ' regardless of what the source row holds.
            dtRowTheme(colDt) = rowTheme("Data").ToString()
            dtRowTheme(coGT) = ThemeType.SystemIni
            tableThemes.Rows.Add(dtRowTheme)
          End If
        Next
      End If


      ' Uses the public overload, whose per-file errors are only logged; an error listing the
      ' folder itself propagates out of this method and the first read of ThemeManagerTable.
      ImportLibraryFromAssemblies()

      ' The file import catches its own errors, so a missing or damaged file leaves the earlier
      ' rows in place.
      ImportLibraryFromFile()

    End Sub
    ''' <summary>
    ''' Reads themes through the given action into a temporary table and merges them into the main
    ''' table. The action only has to fill a DataTable, which lets the string and file imports share
    ''' the merge.
    ''' </summary>
    Private Sub priReadThemes(ByVal readAction As Action(Of DataTable))
      ' The temporary table uses the same name and columns as the main table so that XML written
      ' from user themes reads back into matching columns.
      Dim dtImport As New DataTable(ThemeManagerTable.TableName)
      Dim colCI As DataColumn = dtImport.Columns.Add("CI", GetType(String))
      dtImport.Columns.Add("Data", GetType(String))
      dtImport.Columns.Add("flUtente", GetType(Byte))
      ' A primary key on CI makes a name repeated in the XML fail while reading, before anything
      ' is merged.
      dtImport.PrimaryKey = New DataColumn() {colCI}
      readAction(dtImport)
      For Each rowImport As DataRow In dtImport.Rows
        ' LoadDataRow finds the row by primary key and overwrites it, or adds it when missing, and
        ' accepts the changes. ItemArray is positional, so the column order CI, Data, flUtente
        ' must match the main table; a row lacking flUtente is rejected by the main table's
        ' non-null column.
        ThemeManagerTable.LoadDataRow(rowImport.ItemArray, True)
      Next
    End Sub
    ''' <summary>
    ''' Protected so that only subclasses, which must supply the colour, icon and date format
    ''' properties, can create instances.
    ''' </summary>
    Protected Sub New()
    End Sub

  End Class


End Namespace
