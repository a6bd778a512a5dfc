' Prints a chosen list of recipes from a KochbuchData through a PrintDocument, either straight to
' the printer or in a preview dialog. The PrintPage handler runs once per page and lays out each
' recipe from the top margin down: page header, categories, title, image, info block, ingredients
' and preparation. Its progress survives between pages in shared fields: the recipe index, the
' section reached, the text that did not fit and the vertical cursor. Most layout settings come
' from mdlKochbuch.Einstellungen, and every drawing helper moves PositionY down by the height it
' used.
Imports System.Drawing.Printing
Imports System.Text
Imports ValdaVio.KochbuchLib

Public Class Drucken
    Private pd As PrintDocument
    ''' <summary>
    ''' Recipe keys in print order; druckIndex indexes into this list, not into the cookbook.
    ''' </summary>
    Private ReadOnly rezeptListe As List(Of Integer)
    Private ReadOnly kochbuch As KochbuchData
    ''' <summary>
    ''' Index of the recipe being printed; -1 before the first page, so the first increment in
    ''' pd_PrintPage makes it 0.
    ''' </summary>
    Private druckIndex As Integer = -1

    ''' <summary>
    ''' Text of the current section that did not fit on the page; the next page prints it first, and
    ''' an empty string means nothing is pending.
    ''' </summary>
    Private restText As String = String.Empty
    Private seitenNummer As Integer = 0
    ''' <summary>
    ''' Vertical drawing cursor in page units, reset to the top margin on each page and advanced by
    ''' every helper that draws.
    ''' </summary>
    Private PositionY As Single

    Private Enum DruckZustand
        Keiner
        Infos
        Zutaten
        Zubereitung
    End Enum

    ''' <summary>
    ''' Section of the current recipe to continue with; Keiner means the recipe is finished or not
    ''' yet started.
    ''' </summary>
    Private zustandRezept As DruckZustand = DruckZustand.Keiner
    ''' <summary>
    ''' Set on the first page so the font scaling, tab stop and line height are only worked out
    ''' once.
    ''' </summary>
    Private druckenHatBegonnen As Boolean = False

    Private textFont As Drawing.Font
    Private überschriftFont As Drawing.Font
    Private ReadOnly stringFormat As Drawing.StringFormat
    ''' <summary>
    ''' Height of one text line, measured on the first page and used for gaps, space checks and the
    ''' separator line.
    ''' </summary>
    Private linienHöhe As Single

    ''' <summary>
    ''' Keeps the fonts that the printout needs, builds the PrintDocument from the given settings
    ''' and wires up its events; nothing is measured here, because a Graphics only exists once
    ''' printing begins.
    ''' </summary>
    Public Sub New(defaultPageSettings As PageSettings, documentName As String, printerSettings As PrinterSettings, DruckFont As FontDialog, rezeptListe As List(Of Integer), kochbuch As KochbuchData)
        Me.rezeptListe = rezeptListe
        Me.kochbuch = kochbuch
        textFont = New Drawing.Font(DruckFont.Font, DruckFont.Font.Style)
        ' Creating the font throws when the family has no bold face, so the heading then keeps the
        ' style of the chosen font at 1.5 times its size.
        Try
            überschriftFont = New Drawing.Font(textFont.FontFamily, textFont.Size * 1.5!, Drawing.FontStyle.Bold)
        Catch
            überschriftFont = New Drawing.Font(textFont.FontFamily, textFont.Size * 1.5!, DruckFont.Font.Style)
        End Try
        stringFormat = Drawing.StringFormat.GenericTypographic

        pd = New PrintDocument()
        pd.DefaultPageSettings = defaultPageSettings
        pd.DocumentName = documentName
        pd.PrinterSettings = printerSettings
        AddHandler pd.BeginPrint, AddressOf pd_BeginPrint
        AddHandler pd.PrintPage, AddressOf pd_PrintPage
    End Sub

    ''' <summary>
    ''' Prints once and then drops the document, so any further Print or PrintPreview call on this
    ''' instance does nothing.
    ''' </summary>
    Public Sub Print()
        If pd IsNot Nothing Then
            pd.Print()
            pd = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Shows the document in a modal preview, which runs the page events; afterwards the document
    ''' is dropped, the same as after Print.
    ''' </summary>
    Public Sub PrintPreview(Optional ownerForm As IWin32Window = Nothing)
        If pd IsNot Nothing Then
            Using ppDialog = New PrintPreviewDialog
                ppDialog.Document = pd
                ppDialog.ShowIcon = False
                ppDialog.Size = New Size(600, 800)
                ppDialog.ShowDialog(ownerForm)
            End Using
            pd = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Cancels the job when the printer settings are invalid, and starts page numbering and the
    ''' recipe index over.
    ''' </summary>
    Private Sub pd_BeginPrint(sender As Object, e As PrintEventArgs)
        If pd.PrinterSettings.IsValid = False Then
            e.Cancel = True
        End If
        druckIndex = -1
        seitenNummer = 0
    End Sub

    Private Sub pd_PrintPage(sender As Object, e As PrintPageEventArgs)
        ' Mono's libgdiplus places text on a printer page in points, but lines and pictures in
        ' hundredths of an inch. In points scaled to hundredths of an inch, with the fonts enlarged
        ' to match, both agree. Mono keeps the page's Graphics from page to page.
        Dim monoDrucker As Boolean = UpdateLib.Update.IsRunningOnMono() AndAlso Not pd.PrintController.IsPreview
        ' Because Mono keeps the Graphics between pages, only a unit still set to Display is
        ' switched; the 0.72 scale is therefore applied once and does not compound on later pages.
        If monoDrucker AndAlso e.Graphics.PageUnit = GraphicsUnit.Display Then
            e.Graphics.PageUnit = GraphicsUnit.Point
            e.Graphics.ScaleTransform(0.72!, 0.72!)
        End If
        If druckenHatBegonnen = False Then
            druckenHatBegonnen = True
            ' Divides the font sizes by the same 0.72 that scales the page, so the text keeps its
            ' intended size once drawn under the transform.
            If monoDrucker Then
                textFont = New Drawing.Font(textFont.FontFamily, textFont.Size / 0.72!, textFont.Style)
                überschriftFont = New Drawing.Font(überschriftFont.FontFamily, überschriftFont.Size / 0.72!, überschriftFont.Style)
            End If
            ' Sets one tab stop at the width of sixteen "n" characters divided by 2.1 (a run of
            ' 168 units gives a stop every 80), so tabbed ingredient columns line up.
            stringFormat.SetTabStops(0, New Single() {e.Graphics.MeasureString(New String("n"c, 16), textFont).Width / 2.1!})
            ' Line height is the height of two measured lines minus the height of one, which
            ' leaves out the fixed padding MeasureString adds to a single line.
            linienHöhe = e.Graphics.MeasureString("WFT" + Environment.NewLine + "WFT", textFont, New SizeF(e.MarginBounds.Width, e.MarginBounds.Height)).Height - e.Graphics.MeasureString("WFT", textFont, New SizeF(e.MarginBounds.Width, e.MarginBounds.Height)).Height
        End If

        PositionY = e.MarginBounds.Top

        seitenNummer += 1

        DruckeSeitenKopf(e.Graphics, e.MarginBounds)

        Dim isFirst As Boolean = True
        Do
            ' Only moves on to the next recipe when the previous one is fully printed; otherwise
            ' the same recipe is continued.
            If zustandRezept = DruckZustand.Keiner AndAlso restText.Length = 0 Then
                druckIndex += 1
            End If

            Dim einRezept As Rezept = kochbuch.FindRezeptByKey(rezeptListe(druckIndex))

            ' Fresh start of a recipe: its categories, title and optional top-right image are
            ' drawn before the section state machine begins.
            If zustandRezept = DruckZustand.Keiner AndAlso restText.Length = 0 Then
                Dim Bild As Image = LadeBild(einRezept.Bilder)
                Try
                    Dim BildSize As SizeF
                    ' BildSize stays zero unless an image is shown at the top right, so the space
                    ' check below only reserves image height in that case.
                    If Bild IsNot Nothing AndAlso mdlKochbuch.Einstellungen.DruckenBildPosition = EDruckPosition.RechtsOben Then
                        BildSize = ErmittelBildGröße(mdlKochbuch.Einstellungen.DruckenBildPosition, Bild.Size, e.MarginBounds, PositionY)
                    End If

                    ' When the recipe would start too low on the page, the index is stepped back
                    ' so that the increment at the start of the next page selects it again.
                    If Not HatRezeptNochPlatz(isFirst, einRezept, e.Graphics, e.MarginBounds, BildSize.Height) Then
                        druckIndex -= 1
                        e.HasMorePages = True
                        Return
                    End If

                    If mdlKochbuch.Einstellungen.DruckenKategorie Then
                        DruckeKategorien(einRezept, e.Graphics, e.MarginBounds)
                    End If

                    DruckeÜberschrift(einRezept, e.Graphics, e.MarginBounds)

                    Dim bildPosition As RectangleF
                    If Bild IsNot Nothing AndAlso mdlKochbuch.Einstellungen.DruckenBildPosition = EDruckPosition.RechtsOben Then
                        ' Places the image against the right margin at the line just below the
                        ' title; its rectangle is passed on so the text wraps to the left of it.
                        Dim BildAnzeigePos As New PointF(e.MarginBounds.Right - BildSize.Width, PositionY)
                        bildPosition = New RectangleF(BildAnzeigePos, BildSize)
                        e.Graphics.DrawImage(Bild, bildPosition)
                    Else
                        bildPosition = New RectangleF(0, 0, 0, 0)
                    End If

                    ' Starts the section sequence with the info block and lets DruckeRezeptRest
                    ' run as far as the page allows.
                    zustandRezept = DruckZustand.Infos
                    DruckeRezeptRest(einRezept, e.Graphics, e.MarginBounds, bildPosition)
                Finally
                    If Bild IsNot Nothing Then
                        Bild.Dispose()
                    End If
                End Try
            Else
                ' Continuation on a new page: leftover text first fills the whole page width from
                ' the cursor down, and only when nothing is left over do the remaining sections
                ' follow.
                If restText.Length > 0 Then
                    restText = DruckeTextInRectangle(restText, New RectangleF(e.MarginBounds.Left, PositionY, e.MarginBounds.Width, e.MarginBounds.Bottom - PositionY), e.Graphics)
                    If restText.Length > 0 Then
                        e.HasMorePages = True
                        Return
                    End If
                End If
                ' An empty image rectangle is passed, because the top-right image is only drawn on
                ' the recipe's first page.
                DruckeRezeptRest(einRezept, e.Graphics, e.MarginBounds, New RectangleF(0, 0, 0, 0))
            End If

            ' An unfinished section or leftover text means this recipe goes on overflowing, so
            ' another page is requested and the loop stops.
            If zustandRezept <> DruckZustand.Keiner OrElse restText.Length > 0 Then
                e.HasMorePages = True
                Return
            End If

            ' An image below the text is drawn only once the whole recipe has fitted, starting at
            ' the current cursor.
            If mdlKochbuch.Einstellungen.DruckenBildPosition = EDruckPosition.UntenDrunter Then
                Dim _bild As Image = LadeBild(einRezept.Bilder)
                Try
                    If _bild IsNot Nothing Then
                        Dim BildSize As SizeF = ErmittelBildGröße(mdlKochbuch.Einstellungen.DruckenBildPosition, _bild.Size, e.MarginBounds, PositionY)
                        Dim BildAnzeigePos As New PointF(e.MarginBounds.Left, PositionY)
                        e.Graphics.DrawImage(_bild, New RectangleF(BildAnzeigePos, BildSize))
                        PositionY += BildSize.Height
                    End If
                Finally
                    If _bild IsNot Nothing Then
                        _bild.Dispose()
                    End If
                End Try
            End If

            ' With one recipe per page the page ends here, and further pages are requested only
            ' while recipes remain after druckIndex.
            If mdlKochbuch.Einstellungen.DruckenEinRezeptProSeite Then
                e.HasMorePages = druckIndex < (rezeptListe.Count - 1)
                Return
            ElseIf mdlKochbuch.Einstellungen.DruckenRezeptInfos Or mdlKochbuch.Einstellungen.DruckenZutaten Or mdlKochbuch.Einstellungen.DruckenZubereitung Or mdlKochbuch.Einstellungen.DruckenBild Then
                PositionY += 2 * linienHöhe
            End If

            ' Only the first recipe on a page skips the space check, so a recipe too tall for any
            ' page still gets placed instead of being pushed on forever.
            isFirst = False
        Loop While druckIndex < (rezeptListe.Count - 1)
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Decides whether a new recipe may begin at PositionY. It needs room for its title plus the
    ''' larger of five lines or the image height. Example: a line height of 20, no image and a
    ''' 30-high title starting at 900 need 1030, so it does not fit under a bottom margin of 1000.
    ''' </summary>
    Private Function HatRezeptNochPlatz(ErstesRezept As Boolean, einRezept As Rezept, gr As Drawing.Graphics, marginBounds As Rectangle, Optional bildHöhe As Single = 0) As Boolean
        If mdlKochbuch.Einstellungen.DruckenEinRezeptProSeite OrElse ErstesRezept Then
            Return True
        End If

        Dim überschriftHöhe As Single = GetÜberschriftSize(einRezept.Name, gr, marginBounds.Width - 10).Height
        If PositionY + Math.Max(5 * linienHöhe, bildHöhe) + überschriftHöhe > marginBounds.Bottom Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Draws the page number right-aligned and the date to its left, spaced by twice the width of
    ''' the page number, both on the same line.
    ''' </summary>
    Private Sub DruckeSeitenKopf(gr As Drawing.Graphics, marginBounds As Rectangle)
        Dim TextGröße As New Drawing.SizeF()
        If mdlKochbuch.Einstellungen.DruckenSeitenzahl Then
            Dim str As String = mdlKochbuch.Übersetzen.Translate("Seite") + " " + seitenNummer.ToString()
            TextGröße = gr.MeasureString(str, textFont, New SizeF(marginBounds.Width, linienHöhe + 1), stringFormat)
            gr.DrawString(str, textFont, Drawing.Brushes.Black, New PointF(marginBounds.Right - TextGröße.Width, PositionY), stringFormat)
        End If

        If mdlKochbuch.Einstellungen.DruckenDatum Then
            Dim str As String = DateTime.Now.Date.ToShortDateString()
            Dim vorherigeGröße As Drawing.SizeF = TextGröße
            TextGröße = gr.MeasureString(str, textFont, New SizeF(marginBounds.Width, linienHöhe + 1), stringFormat)
            gr.DrawString(str, textFont, Drawing.Brushes.Black, New PointF(marginBounds.Right - TextGröße.Width - 2 * vorherigeGröße.Width, PositionY), stringFormat)
        End If

        ' Advances by the height of the last text measured; with neither option set, TextGröße
        ' stays empty and the cursor does not move.
        PositionY += TextGröße.Height
    End Sub

    ''' <summary>
    ''' Right-aligns the joined category names above the title and skips recipes that have no
    ''' category.
    ''' </summary>
    Private Sub DruckeKategorien(einRezept As Rezept, gr As Drawing.Graphics, marginBounds As Rectangle)
        If einRezept.Kategorien.Count = 0 Then
            Return
        End If

        ' The drawing rectangle starts at the right margin minus the measured width, which aligns
        ' the text to the right.
        Dim KategorieText As String = kochbuch.GetCategoryNamesJoined(einRezept.Kategorien)
        Dim textSize As SizeF = gr.MeasureString(KategorieText, textFont, New SizeF(marginBounds.Width, marginBounds.Height), stringFormat)
        gr.DrawString(KategorieText, textFont, Drawing.Brushes.Black, New RectangleF(marginBounds.Right - textSize.Width, PositionY, marginBounds.Width, marginBounds.Height), stringFormat)

        PositionY += textSize.Height
    End Sub

    ''' <summary>
    ''' Draws the recipe name at the configured alignment across the full margin width, then leaves
    ''' one blank line below it.
    ''' </summary>
    Private Sub DruckeÜberschrift(einRezept As Rezept, gr As Drawing.Graphics, marginBounds As Rectangle)
        Dim überschriftHöhe As Single = GetÜberschriftSize(einRezept.Name, gr, marginBounds.Width).Height

        Dim überschriftStringFormat As New Drawing.StringFormat()
        überschriftStringFormat.Alignment = mdlKochbuch.Einstellungen.DruckenRezeptNamePosition
        gr.DrawString(einRezept.Name, überschriftFont, Drawing.Brushes.Black, New RectangleF(marginBounds.Left, PositionY, marginBounds.Width, überschriftHöhe), überschriftStringFormat)
        PositionY += überschriftHöhe
        PositionY += linienHöhe
    End Sub

    ''' <summary>
    ''' Runs the section state machine Infos → Zutaten → Zubereitung → Keiner. Each section moves
    ''' zustandRezept on before the loop condition is checked. A section that overflows leaves text
    ''' in restText, which stops the loop, and the next page prints that text before it continues
    ''' with the following section.
    ''' </summary>
    Private Sub DruckeRezeptRest(einRezept As Rezept, gr As Drawing.Graphics, marginBounds As Rectangle, bildPosition As RectangleF)
        Do
            Select Case zustandRezept
                Case DruckZustand.Infos
                    If mdlKochbuch.Einstellungen.DruckenRezeptInfos Then
                        DruckeRezeptInfos(einRezept, gr, marginBounds, bildPosition)
                    End If
                    zustandRezept = DruckZustand.Zutaten
                Case DruckZustand.Zutaten
                    ' When fewer than three lines remain, the section is put off to the next page
                    ' with its state left unchanged.
                    If PositionY + linienHöhe * 3 > marginBounds.Bottom Then
                        Exit Do
                    End If

                    If mdlKochbuch.Einstellungen.DruckenZutaten AndAlso einRezept.Zutaten.Trim().Length > 0 Then
                        DruckeRezeptZutaten(einRezept, gr, marginBounds, bildPosition)
                    End If
                    zustandRezept = DruckZustand.Zubereitung
                Case DruckZustand.Zubereitung
                    If PositionY + linienHöhe * 3 > marginBounds.Bottom Then
                        Exit Do
                    End If

                    If mdlKochbuch.Einstellungen.DruckenZubereitung AndAlso einRezept.Zubereitung.Trim().Length > 0 Then
                        ' A gap of one line, with an optional separator, is only added when
                        ' ingredients were printed before the preparation.
                        If mdlKochbuch.Einstellungen.DruckenZutaten AndAlso einRezept.Zutaten.Length > 0 Then
                            PositionY += linienHöhe
                            If mdlKochbuch.Einstellungen.DruckenTrennstrich Then
                                ' The separator lies halfway through that gap and reaches 30 units
                                ' past both margins; while it is still beside the image it stops
                                ' at the image's left edge.
                                Dim y As Single = PositionY - linienHöhe / 2
                                If bildPosition.Width = 0 OrElse y > bildPosition.Bottom Then
                                    gr.DrawLine(Drawing.Pens.Black, marginBounds.Left - 30, y, marginBounds.Right + 30, y)
                                Else
                                    gr.DrawLine(Drawing.Pens.Black, marginBounds.Left - 30, y, bildPosition.X, y)
                                End If
                            End If
                        End If
                        DruckeRezeptZubereitung(einRezept, gr, marginBounds, bildPosition)
                    End If
                    zustandRezept = DruckZustand.Keiner
            End Select
        Loop While zustandRezept <> DruckZustand.Keiner AndAlso restText.Length <= 0
    End Sub

    ''' <summary>
    ''' Measures the title in the heading font, wrapped to the given width, so tall titles are
    ''' accounted for.
    ''' </summary>
    Private Function GetÜberschriftSize(überschrift As String, gr As Drawing.Graphics, breite As Integer) As SizeF
        Return gr.MeasureString(überschrift, überschriftFont, breite)
    End Function

    ''' <summary>
    ''' Works out the drawn image size. With manual sizing, the configured width and height are
    ''' multiplied by 100, read as tenths of a millimetre and converted to display units. Otherwise
    ''' a top-right image, or any image when several recipes share a page, gets a box 30% of the
    ''' margin width wide (195 for a width of 650) and of practically unlimited height; a below-text
    ''' image on its own page gets the full width and the height left below the cursor.
    ''' </summary>
    Private Function ErmittelBildGröße(bildPosition As EDruckPosition, bildGröße As Size, marginBounds As Rectangle, aktuellePositionY As Single) As SizeF
        Dim anzeigeGröße As New SizeF()
        If mdlKochbuch.Einstellungen.DruckenBildManuellGröße Then
            anzeigeGröße.Width = CSng(PrinterUnitConvert.Convert(mdlKochbuch.Einstellungen.DruckenBildBreite * 100, PrinterUnit.TenthsOfAMillimeter, PrinterUnit.Display))
            anzeigeGröße.Height = CSng(PrinterUnitConvert.Convert(mdlKochbuch.Einstellungen.DruckenBildHöhe * 100, PrinterUnit.TenthsOfAMillimeter, PrinterUnit.Display))
        Else
            If bildPosition = EDruckPosition.RechtsOben OrElse Not mdlKochbuch.Einstellungen.DruckenEinRezeptProSeite Then
                anzeigeGröße.Width = marginBounds.Width * 0.3!
                anzeigeGröße.Height = 1000000
            Else
                anzeigeGröße.Width = marginBounds.Width
                anzeigeGröße.Height = marginBounds.Bottom - aktuellePositionY
            End If
        End If

        ' The image's pixel size and the chosen box are passed to
        ' ThumbnailImageCreator.FitSizeInSize.
        Dim finalSize As SizeF = ThumbnailImageCreator.FitSizeInSize(bildGröße, anzeigeGröße)
        ' A below-text image that would run past the bottom margin is fitted again into the full
        ' width and the height left on the page.
        If bildPosition = EDruckPosition.UntenDrunter Then
            If aktuellePositionY + finalSize.Height > marginBounds.Bottom Then
                anzeigeGröße.Width = marginBounds.Width
                anzeigeGröße.Height = marginBounds.Bottom - aktuellePositionY
                finalSize = ThumbnailImageCreator.FitSizeInSize(bildGröße, anzeigeGröße)
            End If
        End If
        Return finalSize
    End Function

    ''' <summary>
    ''' Loads only the first image of a recipe, and only when image printing is on. It falls back to
    ''' the thumbnail folder and returns Nothing when the file is missing, cannot be loaded or has
    ''' zero size; the caller disposes the returned image.
    ''' </summary>
    Private Shared Function LadeBild(bilder As List(Of String)) As Image
        If mdlKochbuch.Einstellungen.DruckenBild = False OrElse bilder.Count = 0 Then
            Return Nothing
        End If

        Dim bildpfad As String = IO.Path.Combine(mdlKochbuch.Einstellungen.KochbuchBilderPfad, bilder(0))
        If IO.File.Exists(bildpfad) = False Then
            bildpfad = IO.Path.Combine(mdlKochbuch.Einstellungen.KochbuchBilderThumbPfad, bilder(0))
            If IO.File.Exists(bildpfad) = False Then
                Return Nothing
            End If
        End If
        Try
            Dim bmp As New Bitmap(bildpfad)
            If bmp.Width = 0 OrElse bmp.Height = 0 Then
                Return Nothing
            End If
            Return ThumbnailImageCreator.FixBitmapOrientation(bmp)
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds the info block as one text: servings, preparation time and cooking time on one line,
    ''' seven spaces apart; rating and difficulty on the next line, with the difficulty moving to a
    ''' new line when there is no rating; then source and remark, each on its own line, and a blank
    ''' line at the end when anything was written.
    ''' </summary>
    Private Sub DruckeRezeptInfos(einRezept As Rezept, gr As Drawing.Graphics, marginBounds As Rectangle, bildPosition As RectangleF)
        Dim Infos As New StringBuilder()
        If einRezept.Personenzahl.Length > 0 Then
            Infos.Append(mdlKochbuch.Übersetzen.Translate("Personenanzahl")).Append(" ").Append(einRezept.Personenzahl)
        End If
        If einRezept.Zubereitungszeit.Length > 0 Then
            If Infos.Length > 0 Then
                Infos.Append("       ")
            End If
            Infos.Append(mdlKochbuch.Übersetzen.Translate("Vorbereitungszeit")).Append(" ").Append(einRezept.Zubereitungszeit)
        End If
        If einRezept.Kochzeit.Length > 0 Then
            If Infos.Length > 0 Then
                Infos.Append("       ")
            End If
            Infos.Append(mdlKochbuch.Übersetzen.Translate("Kochzeit")).Append(" ").Append(einRezept.Kochzeit)
        End If
        If einRezept.Bewertung > 0 Then
            If Infos.Length > 0 Then
                Infos.Append(Environment.NewLine)
            End If
            Infos.Append(mdlKochbuch.Übersetzen.Translate("Bewertung")).Append(" ").Append(mdlKochbuch.Übersetzen.Translate("Bewertung" + einRezept.Bewertung.ToString())).Append(" (").Append(einRezept.Bewertung).Append("/5)")
        End If
        If einRezept.Schwierigkeitsgrad > 0 Then
            If Infos.Length > 0 Then
                If einRezept.Bewertung = 0 Then
                    Infos.Append(Environment.NewLine)
                Else
                    Infos.Append("       ")
                End If
            End If
            Infos.Append(mdlKochbuch.Übersetzen.Translate("Schwierigkeitsgrad")).Append(" ").Append(mdlKochbuch.Übersetzen.Translate("Schwierigkeit" + einRezept.Schwierigkeitsgrad.ToString())).Append(" (").Append(einRezept.Schwierigkeitsgrad).Append("/5)")
        End If
        If Infos.Length > 0 Then
            Infos.Append(Environment.NewLine)
        End If
        If einRezept.Quelle.Length > 0 Then
            Infos.Append(mdlKochbuch.Übersetzen.Translate("Quelle", ": ")).Append(einRezept.Quelle).Append(Environment.NewLine)
        End If
        If einRezept.Anmerkung.Length > 0 Then
            Infos.Append(mdlKochbuch.Übersetzen.Translate("Anmerkung")).Append(" ").Append(einRezept.Anmerkung).Append(Environment.NewLine)
        End If
        If Infos.Length > 0 Then
            Infos.Append(Environment.NewLine)
        End If
        ' Passes an empty heading, so the info block is printed without a bold title.
        DruckeTeil("", Infos.ToString(), gr, marginBounds, bildPosition)
    End Sub

    Private Sub DruckeRezeptZutaten(einRezept As Rezept, gr As Drawing.Graphics, marginBounds As Rectangle, bildPosition As RectangleF)
        Dim überschrift As String = ""
        If mdlKochbuch.Einstellungen.DruckenZutaten AndAlso einRezept.Zutaten.Trim().Length > 0 Then
            überschrift = mdlKochbuch.Übersetzen.Translate("Zutaten")
        End If
        DruckeTeil(überschrift, einRezept.Zutaten, gr, marginBounds, bildPosition)
    End Sub

    Private Sub DruckeRezeptZubereitung(einRezept As Rezept, gr As Drawing.Graphics, marginBounds As Rectangle, bildPosition As RectangleF)
        Dim überschrift As String = ""
        If mdlKochbuch.Einstellungen.DruckenZubereitung AndAlso einRezept.Zubereitung.Trim().Length > 0 Then
            überschrift = mdlKochbuch.Übersetzen.Translate("Zubereitung")
        End If
        DruckeTeil(überschrift, einRezept.Zubereitung, gr, marginBounds, bildPosition)
    End Sub

    ''' <summary>
    ''' Prints one section, with an optional bold heading, either beside the image or across the
    ''' full width. What does not fit in the space left on the page is stored in restText for the
    ''' next page.
    ''' </summary>
    Private Sub DruckeTeil(überschrift As String, Drucktext As String, gr As Drawing.Graphics, marginBounds As Rectangle, bildPosition As RectangleF)
        ' bildPosition is a structure passed by value, so clearing its width only changes this
        ' call. Once the cursor is below the image the full width is used; an image that fills the
        ' whole width makes the cursor jump below it.
        If PositionY >= bildPosition.Bottom Then
            bildPosition.Width = 0
        ElseIf marginBounds.Width - bildPosition.Width <= 0 Then
            PositionY = bildPosition.Bottom
            bildPosition.Width = 0
        End If

        If Not String.IsNullOrEmpty(überschrift) Then
            Using fett As New Drawing.Font(textFont, FontStyle.Bold)
                gr.DrawString(überschrift, fett, Drawing.Brushes.Black, New RectangleF(marginBounds.Left, PositionY, marginBounds.Width - bildPosition.Width, linienHöhe * 1.25!), stringFormat)
            End Using
            PositionY += linienHöhe * 1.5!
        End If

        ' Beside the image, text first fills the narrow column up to one line past the image's
        ' bottom edge, and whatever is left continues at full width below.
        If bildPosition.Width > 0 Then
            Dim ÜberBild As New SizeF(marginBounds.Width - bildPosition.Width, (bildPosition.Bottom - PositionY) + linienHöhe)
            restText = DruckeTextInRectangle(Drucktext, New RectangleF(New PointF(marginBounds.Left, PositionY), ÜberBild), gr)
        Else
            restText = Drucktext
        End If

        Dim restGröße As New SizeF(marginBounds.Width, marginBounds.Bottom - PositionY)
        ' The height is clamped at zero when the cursor is already past the bottom margin, so
        ' nothing fits and the whole text is kept for the next page.
        If restGröße.Height < 0 Then
            restGröße.Height = 0
        End If
        restText = DruckeTextInRectangle(restText, New RectangleF(New PointF(marginBounds.Left, PositionY), restGröße), gr)
    End Sub

    ''' <summary>
    ''' Asks MeasureString how many characters fit in the rectangle, draws only that prefix, moves
    ''' the cursor down by the measured height and returns the remainder, which is empty when
    ''' everything fitted.
    ''' </summary>
    Private Function DruckeTextInRectangle(Text As String, rect As RectangleF, gr As Drawing.Graphics) As String
        Dim charFitted As Integer
        Dim linesFilled As Integer
        Dim TextGröße As Drawing.SizeF = gr.MeasureString(Text, textFont, rect.Size, stringFormat, charFitted, linesFilled)
        gr.DrawString(Text.Substring(0, charFitted), textFont, Drawing.Brushes.Black, rect, stringFormat)
        PositionY += TextGröße.Height
        Return Text.Substring(charFitted)
    End Function
End Class
