''' <summary>
''' Compares two recipes and shows where they differ in three areas: preparation, ingredients, and a
''' generated block of details such as difficulty, servings, times, rating, source and note. The
''' constructor translates the form, then passes each pair of texts to SetDiff on its own rich text
''' control. When SetDiff reports a difference, the matching label gets a translated "changed" text
''' in bold. When SetDiff throws, the label turns red and shows the error instead. Each comparison
''' has its own Try block, so a failure in one still lets the others run. AktionMerken exposes the
''' checkbox state.
''' </summary>
Public Class frmRezeptUnterschiede
    ''' <summary>
    ''' Read straight from the checkbox on each access, so it gives the state at the moment it is
    ''' read.
    ''' </summary>
    Friend ReadOnly Property AktionMerken As Boolean
        Get
            Return chk.Checked
        End Get
    End Property
    Public Sub New(ByVal Rezept1 As KochbuchLib.Rezept, ByVal Rezept2 As KochbuchLib.Rezept)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        'Fenster übersetzen:
        mdlKochbuch.Übersetzen.TranslateControl(Me)
        ' Only Rezept1's name goes into the title, as an argument to the translated text.
        Me.Text = mdlKochbuch.Übersetzen.Translate("RezeptVorhanden", Rezept1.Name)

        'Zubereitung unterscheidet sich:
        Try
            ' SetDiff returns True when it found a difference; otherwise the label keeps the text
            ' set in the designer.
            If rtfZubereitung.SetDiff(Rezept1.Zubereitung, Rezept2.Zubereitung) Then 'Unterschied gefunden
                lblZubereitung.Text = mdlKochbuch.Übersetzen.Translate("ZubereitungGeändert")
                ' Building a Font from the existing one keeps its family and size and only
                ' switches the style to bold.
                lblZubereitung.Font = New Font(lblZubereitung.Font, FontStyle.Bold)
            End If
        Catch ex As Exception
            ' The exception is shown in the label rather than passed on, so the constructor still
            ' goes on to the ingredients and info comparisons.
            lblZubereitung.ForeColor = Color.Red
            lblZubereitung.Text = mdlKochbuch.Übersetzen.Translate("Fehler", ex.Message)
        End Try

        'Zutaten unterscheiden sich:
        Try
            If rtfZutaten.SetDiff(Rezept1.Zutaten, Rezept2.Zutaten) Then 'Unterschied gefunden
                lblZutaten.Text = mdlKochbuch.Übersetzen.Translate("ZutatenGeändert")
                lblZutaten.Font = New Font(lblZutaten.Font, FontStyle.Bold)
            End If
        Catch ex As Exception
            lblZutaten.ForeColor = Color.Red
            lblZutaten.Text = mdlKochbuch.Übersetzen.Translate("Fehler", ex.Message)
        End Try

        'Infos (Schwierigkeit usw.) unterscheiden sich:
        'Info-Strings generieren:
        Dim strInfos1 As String = mdlKochbuch.Übersetzen.Translate("Schwierigkeitsgrad") & " " & mdlKochbuch.Übersetzen.Translate("Schwierigkeit" & Rezept1.Schwierigkeitsgrad) & Environment.NewLine & _
          mdlKochbuch.Übersetzen.Translate("Personenanzahl") & " " & Rezept1.Personenzahl & Environment.NewLine & _
          mdlKochbuch.Übersetzen.Translate("Vorbereitungszeit") & " " & Rezept1.Zubereitungszeit & Environment.NewLine & _
          mdlKochbuch.Übersetzen.Translate("Kochzeit") & " " & Rezept1.Kochzeit & Environment.NewLine & _
          mdlKochbuch.Übersetzen.Translate("Bewertung") & " " & mdlKochbuch.Übersetzen.Translate("Bewertung" & Rezept1.Bewertung) & Environment.NewLine & _
          mdlKochbuch.Übersetzen.Translate("Quelle", ": ") & Rezept1.Quelle & Environment.NewLine & _
          mdlKochbuch.Übersetzen.Translate("Anmerkung") & " " & Rezept1.Anmerkung & Environment.NewLine
        ' Built in the same line order as strInfos1, so SetDiff compares matching lines.
        ' Difficulty and rating are translated by appending the value to a key prefix, e.g.
        ' Schwierigkeitsgrad 2 looks up "Schwierigkeit2".
        Dim strInfos2 As String = mdlKochbuch.Übersetzen.Translate("Schwierigkeitsgrad") & " " & mdlKochbuch.Übersetzen.Translate("Schwierigkeit" & Rezept2.Schwierigkeitsgrad) & Environment.NewLine & _
          mdlKochbuch.Übersetzen.Translate("Personenanzahl") & " " & Rezept2.Personenzahl & Environment.NewLine & _
          mdlKochbuch.Übersetzen.Translate("Vorbereitungszeit") & " " & Rezept2.Zubereitungszeit & Environment.NewLine & _
          mdlKochbuch.Übersetzen.Translate("Kochzeit") & " " & Rezept2.Kochzeit & Environment.NewLine & _
          mdlKochbuch.Übersetzen.Translate("Bewertung") & " " & mdlKochbuch.Übersetzen.Translate("Bewertung" & Rezept2.Bewertung) & Environment.NewLine & _
          mdlKochbuch.Übersetzen.Translate("Quelle", ": ") & Rezept2.Quelle & Environment.NewLine & _
          mdlKochbuch.Übersetzen.Translate("Anmerkung") & " " & Rezept2.Anmerkung & Environment.NewLine
        Try
            ' All details form one text block, so a change in any single field marks the whole
            ' info section as changed.
            If rtfInfos.SetDiff(strInfos1, strInfos2) Then 'Unterschied gefunden
                lblInfos.Text = mdlKochbuch.Übersetzen.Translate("InfosGeändert")
                lblInfos.Font = New Font(lblInfos.Font, FontStyle.Bold)
            End If
        Catch ex As Exception
            lblInfos.ForeColor = Color.Red
            lblInfos.Text = mdlKochbuch.Übersetzen.Translate("Fehler", ex.Message)
        End Try

    End Sub
End Class
