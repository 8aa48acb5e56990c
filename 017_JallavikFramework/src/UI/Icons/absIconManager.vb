Imports Jallavik.Framework.App
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Resources
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports Jallavik.Framework.UI.Narbware

Namespace Jallavik.Framework.UI.Icons

  ''' <summary>
  ''' Abstract base for icon managers; the shared Current property holds whichever instance the
  ''' application assigns, and the indexed libraries are built lazily and cached per size for the
  ''' instance's lifetime.
  ''' </summary>
  Public MustInherit Class absIconManager

#Region " Proprieta statiche, readonly e Const "

    ''' <summary>
    ''' Joins two parts with no separator, for example RessFile "Icons" and size "32" give
    ''' "Icons32".
    ''' </summary>
    Protected Const MASK_CONCAT As String = "{0}{1}"
    ''' <summary>
    ''' Suffix added to every resource key for a size, for example "s32" for size value 32.
    ''' </summary>
    Protected Const MASK_FINALE As String = "s{0}"
    ''' <summary>
    ''' Key of the mask image for a state, for example state "01" at size 32 gives "OverMask01s32".
    ''' </summary>
    Protected Const MASK_OVERMASK As String = "OverMask{0}{1}"
    ''' <summary>
    ''' Key of the overlay image for a state, for example "Over01s32".
    ''' </summary>
    Protected Const MASK_OVER As String = "Over{0}{1}"
    ''' <summary>
    ''' Key of the pure state image, built from a row's CI code plus the size suffix.
    ''' </summary>
    Protected Const MASK_STATO As String = "Stato{0}{1}"
    Protected Const SPLASH As String = "Splash"

    ''' <summary>
    ''' Backing field of Current; it stays Nothing until some caller sets it.
    ''' </summary>
    Private Shared cCurrent As absIconManager

    Public Shared Property Current() As absIconManager
      Get
        Return cCurrent
      End Get
      Set(ByVal value As absIconManager)
        cCurrent = value
      End Set
    End Property

#End Region

#Region " Proprieta readonly da implementare "

    ''' <summary>
    ''' Root of the resource names; the size or "Splash" is appended to it before GetManager is
    ''' called.
    ''' </summary>
    Public MustOverride ReadOnly Property RessFile() As String
    ''' <summary>
    ''' Highest splash number available; values of 1 or less always select splash 1.
    ''' </summary>
    Public MustOverride ReadOnly Property LastSplashScreenIndex() As Integer

    ''' <summary>
    ''' Receives a full resource name such as RessFile &amp; "32" and must return the manager that
    ''' all lookups for that name use.
    ''' </summary>
    Protected MustOverride Function GetManager(ByVal sRessFile As String) As ResourceManager

#End Region

#Region " Proprieta readonly "

    ''' <summary>
    ''' Caches one ImageList per size; the dictionary is created on the first request, and a Nothing
    ''' result is cached as well, so a missing table is not checked again.
    ''' </summary>
    Private dicLibrary As Dictionary(Of enIconSize, ImageList)
    Private dicLibraryLocale As Dictionary(Of enIconSize, ImageList)

    ''' <summary>
    ''' Default indexed property: returns the icon library for a size, building it through
    ''' proGenerateLibrary only on the first request for that size.
    ''' </summary>
    Default ReadOnly Property Library(ByVal iSize As enIconSize) As ImageList
      Get
        Dim iReturn As ImageList = Nothing

        If dicLibrary Is Nothing Then
          iReturn = proGenerateLibrary(iSize)
          dicLibrary = New Dictionary(Of enIconSize, ImageList) From {{iSize, iReturn}}
        ElseIf dicLibrary.TryGetValue(iSize, iReturn) = False Then
          iReturn = proGenerateLibrary(iSize)
          dicLibrary.Add(iSize, iReturn)
        End If

        Return iReturn
      End Get
    End Property

    ''' <summary>
    ''' Same lazy per-size caching as Library, but built by proGenerateLibraryLocale from the
    ''' language list.
    ''' </summary>
    ReadOnly Property LibraryLocale(ByVal iSize As enIconSize) As ImageList
      Get
        Dim iReturn As ImageList = Nothing

        If dicLibraryLocale Is Nothing Then
          iReturn = proGenerateLibraryLocale(iSize)
          dicLibraryLocale = New Dictionary(Of enIconSize, ImageList) From {{iSize, iReturn}}
        ElseIf dicLibraryLocale.TryGetValue(iSize, iReturn) = False Then
          iReturn = proGenerateLibraryLocale(iSize)
          dicLibraryLocale.Add(iSize, iReturn)
        End If

        Return iReturn
      End Get
    End Property

#End Region

#Region " Metodi "

    ''' <summary>
    ''' Convenience overload that falls back to the error icon when the key cannot be resolved.
    ''' </summary>
    Public Overridable Function GetSingleResourceImage(ByVal sKey As String,
                                                       ByVal iSize As enIconSize) As Image
      Return GetSingleResourceImage(sKey, iSize, True)
    End Function

    ''' <summary>
    ''' Loads one image by key and size, for example key "Save" at size 32 reads "Saves32" from
    ''' resource RessFile &amp; "32"; any lookup error or non-image object yields Nothing before the
    ''' fallback runs.
    ''' </summary>
    Public Overridable Function GetSingleResourceImage(ByVal sKey As String,
                                                       ByVal iSize As enIconSize,
                                                       ByVal boLoadErrIcon As Boolean) As Image
      ' The numeric value of the size enum is used directly as the pixel edge, both here and in
      ' the ImageList sizes below.
      Dim iSizePt As String = CUShort(iSize).ToString()
      Dim sResName As String = String.Format(MASK_CONCAT, RessFile, iSizePt)
      Dim sFinale As String = String.Format(MASK_FINALE, iSizePt)
      Dim Manager As ResourceManager = GetManager(sResName)

      Dim imaReturn As Image = Nothing
      Try
        Dim sKeyName As String = String.Format(MASK_CONCAT, sKey, sFinale)
        Dim oObject As Object = Manager.GetObject(sKeyName)
        If oObject IsNot Nothing AndAlso TypeOf oObject Is Image Then
          imaReturn = DirectCast(oObject, Image)
        End If
      Catch ex As Exception
        imaReturn = Nothing
      Finally
        ' Runs in Finally, so the error icon replaces Nothing whether the lookup failed quietly or
        ' threw; this overload never rethrows from the error lookup.
        If boLoadErrIcon AndAlso imaReturn Is Nothing Then
          imaReturn = proGetErrorResourceImage(Manager, sFinale)
        End If
      End Try

      Return imaReturn
    End Function

    Public Overridable Function GetSingleSplashScreen() As Image
      Return GetSingleSplashScreen(String.Empty)
    End Function

    ''' <summary>
    ''' Random.Next has an exclusive upper bound, so LastSplashScreenIndex 5 gives a number from 1
    ''' to 5 inclusive.
    ''' </summary>
    Public Overridable Function GetSingleSplashScreen(ByVal sCopyright As String) As Image
      'splash evoluto: una screen scelta a caso tra quelle disponibili
      Dim iRandom As Integer
      If LastSplashScreenIndex > 1 Then
        Dim oRandom As New Random()
        iRandom = oRandom.Next(1, LastSplashScreenIndex + 1)
      Else
        iRandom = 1
      End If

      Return GetSingleSplashScreen(sCopyright, iRandom)
    End Function

    Public Overridable Function GetSingleSplashScreen(ByVal iCode As Integer) As Image
      Return GetSingleSplashScreen(String.Empty, iCode)
    End Function

    Public Overridable Function GetSingleSplashScreen(ByVal sCopyright As String, ByVal iCode As Integer) As Image
      Dim sResName As String = String.Format(MASK_CONCAT, RessFile, SPLASH)
      Dim Manager As ResourceManager = GetManager(sResName)

      Dim imaReturn As Image = Nothing
      Try
        ' The code is padded to three digits, for example iCode 3 gives key "Splash003".
        Dim sKeyObj As String = String.Format(MASK_CONCAT, SPLASH, iCode.ToString("000"))
        Dim oObject As Object = Manager.GetObject(sKeyObj)
        If TypeOf oObject Is Image Then
          imaReturn = DirectCast(oObject, Image)
          ' Draws onto the image object returned by the resource manager; an exception while
          ' drawing discards the image and sends control to the fallback.
          proDrawSplashScreenCopyright(sCopyright, imaReturn)
        End If
      Catch ex As Exception
        imaReturn = Nothing
      Finally
        'ciclo di fallback: il commerciale fa pasticci, posso caricare la default
        Try
          ' Falls back to "Splash000" whenever the requested screen is missing or failed; if that
          ' also fails, Nothing is returned.
          If imaReturn Is Nothing Then
            'sto caricando la copia (minimale) della splash "000"
            Dim oObjectFall As Object = Manager.GetObject(String.Format(MASK_CONCAT, SPLASH, "000"))
            If TypeOf oObjectFall Is Image Then
              imaReturn = DirectCast(oObjectFall, Image)
            End If
          End If
        Catch ex As Exception
          imaReturn = Nothing
        End Try
      End Try

      Return imaReturn
    End Function

    ''' <summary>
    ''' Adds an image under a key and returns its index, or -1 when the list is Nothing or already
    ''' holds that key, so duplicate keys are never added twice.
    ''' </summary>
    Public Overridable Function SetImage(ByVal sKey As String, ByRef il As ImageList, ByVal imaSource As Image) As Integer
      Dim iReturn As Integer
      ' The key check is what lets the library generators call SetImage repeatedly with the same
      ' key without creating duplicates.
      If il IsNot Nothing AndAlso Not il.Images.Keys.Contains(sKey) Then
        'immagine non presente: la aggiungo.
        Dim iIndex As Integer = il.Images.Count
        ' The index is read before the add, so it is the slot the new image is expected to occupy
        ' when one image is appended.
        ImagelistFixed.AddFromImage(imaSource, il)
        Try
          ' Naming failures are swallowed; the index is still returned even if the key was not
          ' set.
          il.Images.SetKeyName(iIndex, sKey)
        Catch ex As Exception
        End Try
        iReturn = iIndex
      Else
        iReturn = -1
      End If
      Return iReturn
    End Function

    ''' <summary>
    ''' Builds a new image list from the "Stato"-prefixed table for the object.
    ''' </summary>
    Public Overridable Function CreateImageList(ByVal sOggetto As String, ByVal iIconState As enIconState, ByVal iSize As enIconSize) As ImageList
      'la gestione della chiave e delle eccezioni di mancato file
      'e' lasciata all'implementazione dell'entry point (ImageRunTime)
      Dim il As ImageList = Nothing
      Return CreateImageList(il, sOggetto, iIconState, iSize, False)
    End Function

    Public Overridable Function CreateImageList(ByVal sOggetto As String, ByVal iIconState As enIconState, ByVal iSize As enIconSize, ByVal boTableName As Boolean) As ImageList
      'la gestione della chiave e delle eccezioni di mancato file
      'e' lasciata all'implementazione dell'entry point (ImageRunTime)
      Dim il As ImageList = Nothing
      Return CreateImageList(il, sOggetto, iIconState, iSize, boTableName)
    End Function

    ''' <summary>
    ''' Fills an image list with one image per row of a locale table, keyed by the row's CI code; a
    ''' Nothing list is created here and handed back through ByRef, while a passed list keeps its
    ''' own size and settings.
    ''' </summary>
    Public Overridable Function CreateImageList(ByRef il As ImageList, ByVal sOggetto As String, ByVal iIconState As enIconState, ByVal iSize As enIconSize, ByVal boTableName As Boolean) As ImageList
      Dim iCIPT As UShort = CUShort(iSize)

      ' A new list is sized to the requested icon size; images added to an existing list are not
      ' resized here.
      If il Is Nothing Then
        ' La imagelist non e' stata passata: la creo.
        il = New ImageList()
        il.ColorDepth = ColorDepth.Depth32Bit
        il.ImageSize = New Size(iCIPT, iCIPT)
        il.TransparentColor = Color.Transparent
      End If

      Const sStato As String = "Stato"

      Dim sResName As String = String.Format(MASK_CONCAT, RessFile, iCIPT.ToString())
      Dim sFinale As String = String.Format(MASK_FINALE, iCIPT.ToString())
      Dim Manager As ResourceManager = GetManager(sResName)

      ' With boTableName the name is used as given; otherwise "Stato" is prefixed, for example
      ' "Ordine" becomes table "StatoOrdine".
      Dim sTable As String = If(boTableName, sOggetto, String.Format(MASK_CONCAT, sStato, sOggetto))


      If BaseApp.Current.LocaleDataSet.Tables.Contains(sTable) Then

        Dim sCodice As String = String.Empty
        Dim sKeyName As String = String.Empty
        ' The running index starts after any images already in the list and advances once per
        ' added row, matching each new image to its CI key.
        Dim iIndexIl As Integer = il.Images.Count
        With BaseApp.Current.LocaleDataSet.Tables(sTable)

          For Each r As DataRow In .Rows
            ' Rows lacking either column are skipped entirely, so they take no slot in the list.
            If r.IsNull("CI") OrElse r.IsNull("ResourceName") Then Continue For

            Dim ima As Image = Nothing
            Try
              sCodice = r.Item("CI").ToString()
              ' IconOnly fills the pattern's {0} with "ZZZ"; IconStateOver fills it with the CI
              ' code only when a placeholder is present; OverlayOnly and StateOnly ignore
              ' ResourceName and build "Over" or "Stato" plus the code; any other state keeps the
              ' previous row's key.
              Select Case iIconState
                Case enIconState.IconOnly
                  sKeyName = r.Item("ResourceName").ToString()
                  sKeyName = String.Format(MASK_CONCAT, String.Format(sKeyName, "ZZZ"), sFinale)
                Case enIconState.IconStateOver
                  sKeyName = r.Item("ResourceName").ToString()
                  If sKeyName.Contains("{0}") Then
                    sKeyName = String.Format(MASK_CONCAT, String.Format(sKeyName, sCodice), sFinale)
                  Else
                    sKeyName = String.Format(MASK_CONCAT, sKeyName, sFinale)
                  End If

                Case enIconState.OverlayOnly
                  sKeyName = String.Format(MASK_OVER, sCodice, sFinale)
                Case enIconState.StateOnly
                  sKeyName = String.Format(MASK_STATO, sCodice, sFinale)
              End Select

              Dim oObj As Object = Manager.GetObject(sKeyName)

              If oObj IsNot Nothing AndAlso TypeOf oObj Is Image Then
                ima = DirectCast(oObj, Image)
              End If
            Catch ex As Exception
            End Try

            If ima Is Nothing Then
              ' Passing True lets an exception from the error-icon lookup escape and end
              ' CreateImageList for all remaining rows.
              ima = proGetErrorResourceImage(Manager, sFinale, True)
            End If

            'adesso la aggiungo all'immagine:
            ImagelistFixed.AddFromImage(ima, il)
            Try
              ' The key is the CI code rather than the resource name, so callers look images up by
              ' code.
              il.Images.SetKeyName(iIndexIl, sCodice)
            Catch ex As Exception
            End Try
            iIndexIl += 1
          Next

        End With

      End If

      Return il
    End Function


    ''' <summary>
    ''' Composes a state icon: black pixels of the mask reduce the original's alpha, then the
    ''' overlay is drawn at the top-left; on any error the untouched original is returned.
    ''' </summary>
    Public Overridable Function DrawCompleteResource(ByVal imaOriginal As Image, ByVal imaMask As Image, ByVal imaOver As Image) As Image
      ' Work is done on a copy, so the original image is not altered and remains a valid fallback.
      Dim bmpCanvas As New Bitmap(imaOriginal)
      Dim bmpMask As Bitmap = If(imaMask Is Nothing, Nothing, New Bitmap(imaMask))

      Try

        For X As Integer = 0 To bmpCanvas.Width - 1
          For Y As Integer = 0 To bmpCanvas.Height - 1

            'per gestione trasparenza. Usiamo la logica delle mascherwindows.
            '0=bianco o trasparente, piena opacita
            '100=nero o trasparente, piena trasparenza (in.0)

            If bmpMask IsNot Nothing Then

              ' The mask is read with the canvas coordinates, so a mask smaller than the original
              ' throws and the original is returned.
              Dim color_canvas As Color = bmpCanvas.GetPixel(X, Y)
              Dim colorAttuale As Color = bmpMask.GetPixel(X, Y)

              'la condizione controlla anche la trasparenza della mask originale.
              'Se il pixel e' parzialmente trasparente verra intaccato dalla maschera come un qualunque pixel.
              If colorAttuale.R = 0 AndAlso colorAttuale.G = 0 AndAlso colorAttuale.B = 0 AndAlso Not (colorAttuale.A = 0) Then
                '~nero
                'modificare alfa del colore originale
                Dim alfaCalcolato As Integer = color_canvas.A - colorAttuale.A

                ' Mask alpha is subtracted from canvas alpha, for example canvas A 255 and mask A
                ' 128 give 127, and mask A 255 over canvas A 200 gives -55, which is clamped to 0.
                If alfaCalcolato < 0 Then alfaCalcolato = 0

                Dim colorMal As Color = Color.FromArgb(alfaCalcolato, color_canvas.R, color_canvas.G, color_canvas.B)
                bmpCanvas.SetPixel(X, Y, colorMal)
              End If
            End If
          Next Y
        Next X

        ' The overlay is drawn after masking, so the mask never fades the overlay.
        If imaOver IsNot Nothing Then
          Using graphOver As Graphics = Graphics.FromImage(bmpCanvas)
            graphOver.DrawImage(imaOver, 0, 0)
          End Using
        End If

      Catch ex As Exception
        ' The copy is released before the original is returned, so the caller gets a single live
        ' image.
        bmpCanvas.Dispose()
        Return imaOriginal
      Finally
        If bmpMask IsNot Nothing Then bmpMask.Dispose()
      End Try

      Return bmpCanvas
    End Function


    ''' <summary>
    ''' Uses the row's own state, so callers need not pass it.
    ''' </summary>
    Public Overridable Function GetIconIndexFromLibraryForRow(ByVal row As DataRow) As Integer
      'entry point per fare overload e accedere ai vari metodi presentati da questa classe
      Return GetIconIndexFromLibraryForRow(row, row.RowState)
    End Function

    ''' <summary>
    ''' Derived classes map a row and state to an index in the library; the library keys are built
    ''' by proGenerateLibrary.
    ''' </summary>
    Public MustOverride Function GetIconIndexFromLibraryForRow(ByVal row As DataRow,
                                            ByVal state As DataRowState) As Integer

#End Region

#Region " Funzioni Protette "

    ''' <summary>
    ''' Builds the full icon library for a size from the IconLibrary table, turning each row into
    ''' one or more keyed images; returns Nothing when the table is absent.
    ''' </summary>
    Protected Overridable Function proGenerateLibrary(ByVal iSize As enIconSize) As ImageList
      'generazione della immagine con tutti gli INDICI delle icone.
      Dim il As ImageList = Nothing

      ' Without the table no list is created, and the Library property caches that Nothing.
      If BaseApp.Current.LocaleDataSet.Tables.Contains("IconLibrary") Then
        Dim iCIPT As UShort = CUShort(iSize)

        Dim sResName As String = String.Format(MASK_CONCAT, RessFile, iCIPT.ToString())
        Dim sFinale As String = String.Format(MASK_FINALE, iCIPT.ToString())

        il = New ImageList()
        il.ColorDepth = ColorDepth.Depth32Bit
        il.ImageSize = New Size(iCIPT, iCIPT)

        Dim Manager As ResourceManager = GetManager(sResName)

        'Lavoro...
        Dim DataRowIcons() As DataRow = BaseApp.Current.LocaleDataSet.Tables("IconLibrary").
            Select(String.Empty, " ID ASC ")

        ' Rows are taken in ascending ID order, so the image order and the indexes follow the IDs.
        If DataRowIcons IsNot Nothing AndAlso DataRowIcons.Length > 0 Then
          For Each r As DataRow In DataRowIcons
            Dim sCI As String = If(r.IsNull("CI"), String.Empty, r("CI").ToString())
            Dim sPara0 As String = If(r.IsNull("Para0"), String.Empty, r("Para0").ToString())
            Dim sPara1 As String = If(r.IsNull("Para1"), String.Empty, r("Para1").ToString())
            ' A null Mask column counts as True, so masking is on unless the row disables it.
            Dim boMask As Boolean = r.IsNull("Mask") OrElse CBool(r("Mask"))

            Const sSepara As String = ";"

            ' Para0 and Para1 are semicolon lists with empty entries dropped, for example "A;;B"
            ' gives A and B.
            Dim aPara0() As String = sPara0.Split(New String() {sSepara}, StringSplitOptions.RemoveEmptyEntries)
            Dim aPara1() As String = sPara1.Split(New String() {sSepara}, StringSplitOptions.RemoveEmptyEntries)

            'se state e IconOnly e ZZZ allora lo devo caricare semplice senza stato 

            If aPara0 IsNot Nothing AndAlso aPara0.Length > 0 Then
              For Each sPA0 As String In aPara0
                If aPara1 IsNot Nothing AndAlso aPara1.Length > 0 Then
                  ' With both lists present, Para0 is substituted and Para1 becomes the {0} slot,
                  ' for example CI "Doc{Para0}{Para1}" with Para0 "A" gives "DocA{0}".
                  Dim sMaskComp As String = sCI.Replace("{Para0}", sPA0)
                  sMaskComp = sMaskComp.Replace("{Para1}", "{0}")
                  For Each sPA1 As String In aPara1
                    ' "ZZZ" loads the plain base image, such as key "DocAZZZ"; any other value,
                    ' such as "01", composes base "DocAZZZ" with mask and overlay for "01" under
                    ' key "DocA01".
                    If sPA1 = "ZZZ" Then
                      proGenerateSingleResource(String.Format(sMaskComp, sPA1), sFinale, Manager, il)
                    Else
                      proGenerateSingleResource(sMaskComp, sPA1, sFinale, boMask, Manager, il)
                    End If
                  Next
                Else
                  ' With only Para0 present, Para0 takes the {0} slot and any {Para1} placeholder
                  ' is removed.
                  Dim sMaskComp As String = sCI.Replace("{Para0}", "{0}")
                  sMaskComp = sMaskComp.Replace("{Para1}", String.Empty)

                  ' Same split as above: "ZZZ" is loaded as a plain image, and other values are
                  ' composed as states.
                  If sPA0 = "ZZZ" Then
                    proGenerateSingleResource(String.Format(sMaskComp, sPA0), sFinale, Manager, il)
                  Else
                    proGenerateSingleResource(sMaskComp, sPA0, sFinale, boMask, Manager, il)
                  End If
                End If
              Next
            Else
              ' A row with no Para0 values loads CI as a literal key.
              proGenerateSingleResource(sCI, sFinale, Manager, il)
            End If
          Next
        End If
      End If
      Return il
    End Function

    ''' <summary>
    ''' Draws a language badge library from the enabled rows of LocalList in OrderEU order; returns
    ''' Nothing when the table is absent.
    ''' </summary>
    Protected Overridable Function proGenerateLibraryLocale(ByVal iSize As enIconSize) As ImageList

      'generazione della immagine con tutti gli INDICI delle icone.
      Dim il As ImageList = Nothing

      If BaseApp.Current.LocaleDataSet.Tables.Contains("LocalList") Then

        Dim iCIPT As UShort = CUShort(iSize)
        Dim sFinale As String = String.Format(MASK_FINALE, iCIPT.ToString())
        Dim ifontSize As Single = 6
        il = New ImageList()
        il.ColorDepth = ColorDepth.Depth32Bit
        il.ImageSize = New Size(iCIPT, iCIPT)

        ' Font size grows with the icon size; sizes not listed keep the default of 6.
        Select Case iSize
          Case enIconSize.Size24x24
            ifontSize = 8
            Exit Select
          Case enIconSize.Size32x32
            ifontSize = 10
            Exit Select
          Case enIconSize.Size48x48
            ifontSize = 14
            Exit Select
          Case enIconSize.Size64x64
            ifontSize = 20
            Exit Select
          Case enIconSize.Size128x128
            ifontSize = 40
            Exit Select
          Case enIconSize.Size256x256
            ifontSize = 80
            Exit Select
        End Select

        'Lavoro...
        Dim DataRowLanguages() As DataRow = BaseApp.Current.LocaleDataSet.Tables("LocalList").
            Select(" flEnabled = True ", " OrderEU ASC ")

        ' An empty selection leaves an empty but non-Nothing list.
        If DataRowLanguages IsNot Nothing AndAlso DataRowLanguages.Length > 0 Then

          Dim oRectFT As New RectangleF(0, 0, iCIPT, iCIPT)
          Dim oRectF As New RectangleF(0, 2, iCIPT, iCIPT - 2)
          Dim oRect As New Rectangle(1, 1, iCIPT - 2, iCIPT - 2)
          Using ftArial As New Font("Arial", ifontSize)
            Using strFT As New StringFormat()
              Using solid As New SolidBrush(Color.FromArgb(255, 62, 120, 179))
                Using solidUE As New SolidBrush(Color.FromArgb(255, 62, 179, 120))
                  Using solidZZ As New SolidBrush(Color.FromArgb(255, 163, 163, 163))

                    Try
                      strFT.Alignment = StringAlignment.Center
                      strFT.LineAlignment = StringAlignment.Center
                      strFT.Trimming = StringTrimming.None
                      strFT.FormatFlags = StringFormatFlags.NoWrap

                      For Each r As DataRow In DataRowLanguages
                        ' The code is uppercased, for example "it" becomes "IT", and only codes of
                        ' exactly two characters get text drawn.
                        Dim sLang As String = If(r.IsNull("CI"), String.Empty, r("CI").ToString().ToUpperInvariant())
                        ' A null ResourceName defaults to "LocaleEx{0}", so the key becomes, for
                        ' example, "LocaleExIT".
                        Dim sResName As String = If(r.IsNull("ResourceName"), "LocaleEx{0}", r("ResourceName").ToString())
                        Dim sResNameZZ As String = String.Format("LocaleZZ{0}", sLang)
                        Dim sResNameFORMAT As String = String.Format(sResName, sLang)
                        ' Each language gets two badges: a coloured one under the formatted
                        ' resource name and a grey one under "LocaleZZ" plus the code.
                        Dim ima As Image = New Bitmap(CInt(iCIPT), CInt(iCIPT), PixelFormat.Format32bppArgb)
                        Using graph As Graphics = Graphics.FromImage(ima)
                          graph.CompositingMode = CompositingMode.SourceOver
                          graph.CompositingQuality = CompositingQuality.HighQuality
                          graph.InterpolationMode = InterpolationMode.HighQualityBicubic
                          graph.PixelOffsetMode = PixelOffsetMode.HighQuality
                          graph.SmoothingMode = SmoothingMode.AntiAlias
                          ' Below 24 pixels, single-bit grid-fit text is used instead of
                          ' anti-aliased text.
                          If iCIPT < 24 Then
                            graph.TextRenderingHint = Global.System.Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit
                          Else
                            graph.TextRenderingHint = Global.System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
                          End If
                          graph.FillRectangle(Brushes.Transparent, oRectFT)
                          ' The second brush is used only when the resource name is exactly
                          ' "LocaleEx{0}", whether defaulted or stored that way; any other pattern
                          ' gets the first brush.
                          graph.FillEllipse(If(sResName = "LocaleEx{0}", solidUE, solid), oRect)
                          If sLang.Length = 2 Then
                            graph.DrawString(sLang, ftArial, Brushes.White, oRectF, strFT)
                          End If
                        End Using

                        Dim imaZZ As Image = New Bitmap(CInt(iCIPT), CInt(iCIPT), PixelFormat.Format32bppArgb)
                        Using graph As Graphics = Graphics.FromImage(imaZZ)
                          graph.CompositingMode = CompositingMode.SourceOver
                          graph.CompositingQuality = CompositingQuality.HighQuality
                          graph.InterpolationMode = InterpolationMode.HighQualityBicubic
                          graph.PixelOffsetMode = PixelOffsetMode.HighQuality
                          graph.SmoothingMode = SmoothingMode.AntiAlias
                          If iCIPT < 24 Then
                            graph.TextRenderingHint = Global.System.Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit
                          Else
                            graph.TextRenderingHint = Global.System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
                          End If
                          graph.FillRectangle(Brushes.Transparent, oRectFT)
                          graph.FillEllipse(solidZZ, oRect)
                          If sLang.Length = 2 Then
                            graph.DrawString(sLang, ftArial, Brushes.White, oRectF, strFT)
                          End If
                        End Using
                        ' SetImage ignores keys already present, so duplicate language codes keep
                        ' their first badges.
                        If ima IsNot Nothing Then
                          SetImage(sResNameFORMAT, il, ima)
                        End If
                        If imaZZ IsNot Nothing Then
                          SetImage(sResNameZZ, il, imaZZ)
                        End If
                      Next
                    Catch ex As Exception
                    End Try

                  End Using
                End Using
              End Using
            End Using
          End Using
        End If
      End If
      ' An exception inside the loop is swallowed, which can leave a partly filled list.
      Return il
    End Function

    ''' <summary>
    ''' Loads a plain image for a full key, falling back to the error icon, and adds it to the list
    ''' under the key without the size suffix.
    ''' </summary>
    Protected Overridable Function proGenerateSingleResource(ByVal sFullKey As String, ByVal sFinale As String, ByRef manager As ResourceManager, ByRef il As ImageList) As Image
      Dim imaReturn As Image = Nothing

      Try
        Dim sKeyName As String = String.Format(MASK_CONCAT, sFullKey, sFinale)
        Dim oObject As Object = manager.GetObject(sKeyName)
        If oObject IsNot Nothing AndAlso TypeOf oObject Is Image Then
          imaReturn = DirectCast(oObject, Image)
        End If
      Catch ex As Exception
        imaReturn = Nothing
      End Try

      ' The error lookup here may throw, which propagates out of library generation.
      If imaReturn Is Nothing Then
        imaReturn = proGetErrorResourceImage(manager, sFinale, True)
      End If

      'adesso la aggiungo immagine singola all'immagine:
      SetImage(sFullKey, il, imaReturn)
      Return imaReturn
    End Function


    ''' <summary>
    ''' Composes a state icon: sKey holds a {0} slot that takes "ZZZ" for the base image and sState
    ''' for the final list key.
    ''' </summary>
    Protected Overridable Function proGenerateSingleResource(ByVal sKey As String, ByVal sState As String, ByVal sFinale As String, ByVal boMask As Boolean, ByRef manager As ResourceManager, ByRef il As ImageList) As Image
      Dim imaReturn As Image = Nothing

      Dim sFullKey As String = String.Format(sKey, sState)

      'grafica originale: se non trovo questa, metto l'icona di errore.
      Try
        ' For example sKey "DocA{0}" at size 32 looks up "DocAZZZs32" as the base image.
        Dim sKeyName As String = String.Format(MASK_CONCAT, String.Format(sKey, "ZZZ"), sFinale)
        Dim oObject As Object = manager.GetObject(sKeyName)
        If oObject IsNot Nothing AndAlso TypeOf oObject Is Image Then
          imaReturn = DirectCast(oObject, Image)
        End If
      Catch ex As Exception
        imaReturn = Nothing
      End Try

      If imaReturn Is Nothing Then
        imaReturn = proGetErrorResourceImage(manager, sFinale, True)
      Else
        'mask e over.
        Dim imaMask As Image = Nothing

        ' The mask is only looked for when the row allows masking; the overlay is always looked
        ' for.
        If boMask Then
          Dim sKeyName2 As String = String.Format(MASK_OVERMASK, sState, sFinale)
          Try
            Dim oObject2 As Object = manager.GetObject(sKeyName2)
            If oObject2 IsNot Nothing AndAlso TypeOf oObject2 Is Image Then
              imaMask = DirectCast(oObject2, Image)
            End If
          Catch ex As Exception
            imaMask = Nothing
          End Try
        End If

        Dim imaOver As Image = Nothing

        ' For example state "01" at size 32 reads "Over01s32".
        Dim sKeyName3 As String = String.Format(MASK_OVER, sState, sFinale)
        Try
          Dim oObject3 As Object = manager.GetObject(sKeyName3)
          If oObject3 IsNot Nothing AndAlso TypeOf oObject3 Is Image Then
            imaOver = DirectCast(oObject3, Image)
          End If
        Catch ex As Exception
          imaOver = Nothing
        End Try

        ' Composition runs only when at least one of mask or overlay exists; otherwise the base
        ' image is stored as it is.
        If (imaMask IsNot Nothing) Or (imaOver IsNot Nothing) Then
          imaReturn = DrawCompleteResource(imaReturn, imaMask, imaOver)
        End If
      End If

      'adesso la aggiungo immagine singola all'immagine:
      SetImage(sFullKey, il, imaReturn)
      Return imaReturn
    End Function

    ''' <summary>
    ''' Error-icon lookup that swallows failures.
    ''' </summary>
    Protected Overridable Function proGetErrorResourceImage(ByRef manager As ResourceManager, ByVal sFinale As String) As Image
      Return proGetErrorResourceImage(manager, sFinale, False)
    End Function
    ''' <summary>
    ''' Returns the "err" image for the size suffix; with boThrow True the exception filter does not
    ''' match, so lookup failures reach the caller.
    ''' </summary>
    Protected Overridable Function proGetErrorResourceImage(ByRef manager As ResourceManager, ByVal sFinale As String, ByVal boThrow As Boolean) As Image

      Dim imaReturn As Image = Nothing

      Try
        ' For example suffix "s32" reads "errs32".
        Dim sKeyName3 As String = String.Format("err{0}", sFinale)
        Dim oObject3 As Object = manager.GetObject(sKeyName3)
        If oObject3 IsNot Nothing AndAlso TypeOf oObject3 Is Image Then
          imaReturn = DirectCast(oObject3, Image)
        End If
      Catch When Not boThrow
        imaReturn = Nothing
      End Try

      Return imaReturn
    End Function

    Protected Overridable Function proDrawSplashScreenCopyright(ByVal sCopyright As String, ByVal imaResource As Image) As Boolean
      Dim boReturn As Boolean = False

      'se il: sCopyright inizia e finisce da parentesi quadra, allora metto sfondo nero con testo bianco. Puo essere utile.
      'mai piu di due righe e preferibile 1. Non e una misfatteria se supera la prime due righe.

      If (Not String.IsNullOrEmpty(sCopyright)) AndAlso (imaResource IsNot Nothing) Then

        ' Text is kept 4 pixels from every edge of the image.
        Dim oRectL As New RectangleF(4, 4, imaResource.Width - 8, imaResource.Height - 8)

        Using graph As Graphics = Graphics.FromImage(imaResource)
          graph.CompositingMode = CompositingMode.SourceOver
          graph.CompositingQuality = CompositingQuality.HighQuality
          graph.InterpolationMode = InterpolationMode.HighQualityBicubic
          graph.PixelOffsetMode = PixelOffsetMode.HighQuality
          graph.SmoothingMode = SmoothingMode.AntiAlias

          Using ftAriel As New Font(SystemFonts.MessageBoxFont.FontFamily, 12, GraphicsUnit.Pixel)
            Using strFT As New StringFormat()
              strFT.Alignment = StringAlignment.Near
              strFT.LineAlignment = StringAlignment.Near
              strFT.Trimming = StringTrimming.None
              strFT.FormatFlags = StringFormatFlags.NoWrap

              ' Text wrapped in square brackets gets a black band behind it, as tall as the
              ' measured text within the available width.
              If sCopyright.StartsWith("[") AndAlso sCopyright.EndsWith("]") Then 'sfondo nero
                'nessun check sulla lunghezza. Potrebbero farne uno doppio linea se necessario
                Dim iWidth As Integer = CInt(oRectL.Width)
                ' The height is measured with the brackets still present.
                Dim oSize As SizeF = graph.MeasureString(sCopyright, ftAriel, iWidth, strFT)

                'sfondo nero con label con lunghezza controllata.
                Dim oRectLSfondo As New RectangleF(oRectL.X, oRectL.Y, oRectL.Width, oSize.Height)
                'field non resizable.
                graph.FillRectangle(Brushes.Black, oRectLSfondo)
                'elimino dal copyright le parentesi quadre
                sCopyright = sCopyright.Replace("[", String.Empty).Replace("]", String.Empty)
              End If

              ' Text is drawn in white from the top-left corner without wrapping, in a 12-pixel
              ' font of the message box font family.
              graph.DrawString(sCopyright, ftAriel, Brushes.White, oRectL, strFT)
            End Using
          End Using
        End Using

        ' The return value only reports that drawing took place; exceptions from drawing reach the
        ' caller.
        boReturn = True
      End If

      Return boReturn
    End Function

#End Region

  End Class

End Namespace
