' Builds the print document and the print, page setup and font dialogs, filled from the saved
' print settings in Einstellungen. The constructor sets margins, orientation, paper size and paper
' source only when the printer settings are valid, matching saved RawKinds against what that
' printer offers. The print and page setup dialogs both work on the same DruckDokument.
Imports System.Text
Imports System.Drawing.Printing

Public Class DruckenView
    Friend DruckDokument As New System.Drawing.Printing.PrintDocument()
    Friend DruckEinstellungen As New System.Windows.Forms.PrintDialog()
    Friend DruckSeiteEinstellung As New System.Windows.Forms.PageSetupDialog()
    Friend DruckFont As New System.Windows.Forms.FontDialog()


    Public Sub New()
        ' Einstellungen des Druckdokuments setzen

        DruckDokument.DocumentName = Übersetzen.Translate("Kochbuch")

        If DruckDokument.PrinterSettings.IsValid Then
            Dim MyMargin As Printing.Margins
            Try
                MyMargin = New Printing.Margins(Einstellungen.DruckenRandLinks, Einstellungen.DruckenRandRechts, Einstellungen.DruckenRandOben, Einstellungen.DruckenRandUnten)
            Catch
                ' Wohl KB3340191 - default Werte nehmen (20 mm)
                Dim DefaultMargin As Integer = PrinterUnitConvert.Convert(200, PrinterUnit.TenthsOfAMillimeter, PrinterUnit.Display)
                ' 200 tenths of a millimetre converted to display units (hundredths of an inch)
                ' gives about 79 per side.
                MyMargin = New Printing.Margins(DefaultMargin, DefaultMargin, DefaultMargin, DefaultMargin)
            End Try

            DruckDokument.DefaultPageSettings.Margins = MyMargin
            DruckDokument.DefaultPageSettings.Landscape = Einstellungen.DruckenQuer

            Dim paperSourceRawKind, paperSizeRawKind As Integer

            paperSizeRawKind = Einstellungen.DruckenPaperSize
            ' -1 means no saved paper size; if no size of this printer has the saved RawKind, the
            ' default stays. 0 (Custom) names no size of its own (Mono gives it to most sizes).
            If paperSizeRawKind > 0 Then
                For Each MyPaperSize As PaperSize In DruckDokument.PrinterSettings.PaperSizes
                    If MyPaperSize.RawKind = paperSizeRawKind Then
                        DruckDokument.DefaultPageSettings.PaperSize = MyPaperSize
                        Exit For
                    End If
                Next
            End If

            paperSourceRawKind = Einstellungen.DruckenPaperSource
            ' Unlike the paper size, a saved source RawKind of 0 is still matched; only negative
            ' values keep the printer's default source.
            If paperSourceRawKind > -1 Then
                For Each MyPaperSource As PaperSource In DruckDokument.PrinterSettings.PaperSources
                    If MyPaperSource.RawKind = paperSourceRawKind Then
                        DruckDokument.DefaultPageSettings.PaperSource = MyPaperSource
                        Exit For
                    End If
                Next
            End If
        End If

        ' OS <> 32bit, SubClass OK
        DruckEinstellungen.Document = DruckDokument
        ' Pointers of 4 bytes mean a 32-bit process, which gets the older dialog; any other size
        ' gets the extended one.
        DruckEinstellungen.UseEXDialog = Not (IntPtr.Size = 4)

        ' Standard-Einstellungen anpassen
        DruckSeiteEinstellung.Document = DruckDokument
        ' Hides the printer button, so this dialog changes only the document's page settings.
        DruckSeiteEinstellung.AllowPrinter = False
        ' Any exception from this setting is swallowed, leaving the dialog's default units.
        Try
            DruckSeiteEinstellung.EnableMetric = True
        Catch
        End Try

        ' Standard-Einstellungen anpassen
        DruckFont.AllowScriptChange = False
        ' Only installed fonts can be picked, with no effects or script choice, starting from the
        ' saved print font.
        DruckFont.FontMustExist = True
        DruckFont.ShowEffects = False
        DruckFont.Font = Einstellungen.DruckenFont
    End Sub


End Class
