' Stand-in for the online sync service of the cookbook ("Kochbuch syncro"), which can't be had
' here. It does the service's work for KochbuchServer (lib/KochbuchLib/KochbuchServer.vb):
' accounts (register with e-mail and accepted terms, log in with the code), the recipes of each
' account with their versions, changes since a revision, uploads with a check of the version they
' were based on, deleted recipes page by page, and the logged-in web page of the account.
' It listens on 127.0.0.1 only and keeps its state in state.json in its folder.
' Protocol: POST of a JSON object to /register, /login, /changes, /push, /deleted, /loginlink;
' the answer is a JSON object, or {"error": text} with a 4xx status. GET /account?ticket=... is
' the web page.
' Billing answers unpaid: every account's trial has run out (days left below 0, push disabled), so
' a login is refused and no data is served. Only MakePaid, called in-process by a test, makes an
' account paid; no start option, setting, endpoint or date does.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web.Script.Serialization

Public Class SyncServer
    Implements IDisposable

    Private Const SeitenGröße As Integer = 10
    Private ReadOnly listener As New HttpListener
    Private ReadOnly datei As String
    Private ReadOnly json As New JavaScriptSerializer With {.MaxJsonLength = Integer.MaxValue}
    Private ReadOnly konten As List(Of Konto)
    Private ReadOnly tickets As New Dictionary(Of String, String())

    Public ReadOnly Property Adresse As String

    Public Sub New(ordner As String, port As Integer)
        datei = Path.Combine(ordner, "state.json")
        konten = If(File.Exists(datei), json.Deserialize(Of List(Of Konto))(File.ReadAllText(datei)), New List(Of Konto))
        Adresse = "http://127.0.0.1:" & port & "/"
        listener.Prefixes.Add(Adresse)
        listener.Start()
        listener.BeginGetContext(AddressOf Empfangen, Nothing)
    End Sub

    Public Class Konto
        Public Property Token As String
        Public Property Email As String
        Public Property Registriert As Date
        Public Property BezahltBis As Date?
        Public Property Revision As Long
        Public Property LetzteUid As Long
        Public Property Rezepte As New List(Of Dictionary(Of String, Object))
    End Class

    Private Class Fehler
        Inherits Exception
        Public ReadOnly Status As Integer
        Public Sub New(status As Integer, text As String)
            MyBase.New(text)
            Me.Status = status
        End Sub
    End Class

    ''' <summary>
    ''' Opens an account and returns its code; the trial of every account has already run out.
    ''' </summary>
    Public Function Registrieren(email As String, agb As Boolean) As String
        SyncLock konten
            If Not agb Then Throw New Fehler(400, "Die AGB müssen akzeptiert werden.")
            If email Is Nothing OrElse Not email.Trim.Contains("@") Then Throw New Fehler(400, "Die E-Mail-Adresse ist ungültig.")
            Dim zufall As New Random
            Dim token As String
            Do
                token = New String(Enumerable.Range(0, 8).Select(Function(i) "ABCDEFGHJKLMNPQRSTUVWXYZ23456789"(zufall.Next(32))).ToArray)
            Loop While konten.Any(Function(k) k.Token = token)
            konten.Add(New Konto With {.Token = token, .Email = email.Trim, .Registriert = Date.Today})
            Speichern()
            Return token
        End SyncLock
    End Function

    ''' <summary>
    ''' Makes the account paid for the given days from today. Only tests call this, in-process.
    ''' </summary>
    Public Sub MakePaid(token As String, tage As Integer)
        SyncLock konten
            konten.First(Function(k) k.Token = token).BezahltBis = Date.Today.AddDays(tage)
            Speichern()
        End SyncLock
    End Sub

    Private Shared Function TageÜbrig(konto As Konto) As Integer
        ' Unpaid, the trial ended the day before the account was opened.
        Dim ende = If(konto.BezahltBis, konto.Registriert.AddDays(-1))
        Return CInt((ende.Date - Date.Today).TotalDays)
    End Function

    Private Sub Speichern()
        File.WriteAllText(datei, json.Serialize(konten))
    End Sub

    Private Sub Empfangen(ar As IAsyncResult)
        Dim context As HttpListenerContext
        Try
            context = listener.EndGetContext(ar)
            listener.BeginGetContext(AddressOf Empfangen, Nothing)
        Catch
            Return
        End Try
        Dim status = 200, typ = "application/json; charset=utf-8", antwort As String
        Try
            If context.Request.HttpMethod = "GET" Then
                typ = "text/html; charset=utf-8"
                antwort = Seite(context.Request.QueryString("ticket"))
            Else
                Dim anfrage As Dictionary(Of String, Object)
                Using reader As New StreamReader(context.Request.InputStream, Encoding.UTF8)
                    anfrage = json.Deserialize(Of Dictionary(Of String, Object))(reader.ReadToEnd)
                End Using
                antwort = json.Serialize(Bearbeiten(context.Request.Url.AbsolutePath.Trim("/"c), anfrage))
            End If
        Catch ex As Fehler
            status = ex.Status
            antwort = json.Serialize(New Dictionary(Of String, Object) From {{"error", ex.Message}})
        Catch ex As Exception
            status = 400
            antwort = json.Serialize(New Dictionary(Of String, Object) From {{"error", ex.Message}})
        End Try
        Dim bytes = Encoding.UTF8.GetBytes(antwort)
        context.Response.StatusCode = status
        context.Response.ContentType = typ
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

    Private Function Bearbeiten(pfad As String, anfrage As Dictionary(Of String, Object)) As Object
        If pfad = "register" Then Return New Dictionary(Of String, Object) From {{"token", Registrieren(CStr(anfrage("email")), CBool(anfrage("agb")))}}
        SyncLock konten
            Dim konto = konten.FirstOrDefault(Function(k) k.Token = CStr(anfrage("token")))
            If pfad = "login" Then
                If konto Is Nothing Then Return New Dictionary(Of String, Object) From {{"loggedIn", False}}
                Dim tage = TageÜbrig(konto)
                Return New Dictionary(Of String, Object) From {{"loggedIn", tage >= 0}, {"email", konto.Email}, {"daysLeft", tage}, {"pushDisabled", tage < 0}}
            End If
            If konto Is Nothing Then Throw New Fehler(401, "Der Code ist unbekannt.")
            If pfad = "loginlink" Then
                Dim ticket = Guid.NewGuid.ToString("N")
                tickets(ticket) = {CStr(anfrage("page")), konto.Token}
                Return New Dictionary(Of String, Object) From {{"url", Adresse & "account?ticket=" & ticket}}
            End If
            If TageÜbrig(konto) < 0 Then Throw New Fehler(402, "Die Testphase ist abgelaufen.")
            Select Case pfad
                Case "changes"
                    Dim seit = CLng(anfrage("since"))
                    Return New Dictionary(Of String, Object) From {{"revision", konto.Revision}, {"recipes", konto.Rezepte.Where(Function(r) CLng(r("version")) > seit).ToList}}
                Case "push"
                    Dim ergebnisse As New List(Of Object)
                    For Each rezept As Dictionary(Of String, Object) In DirectCast(anfrage("recipes"), IEnumerable)
                        ergebnisse.Add(Hochladen(konto, rezept))
                    Next
                    Speichern()
                    Return New Dictionary(Of String, Object) From {{"results", ergebnisse}}
                Case "deleted"
                    Dim seite = CInt(anfrage("page"))
                    Return New Dictionary(Of String, Object) From {{"recipes", konto.Rezepte.Where(Function(r) CBool(r("deleted"))).OrderByDescending(Function(r) CLng(r("version"))).Skip(seite * SeitenGröße).Take(SeitenGröße).ToList}}
            End Select
        End SyncLock
        Throw New Fehler(404, "Unbekannte Anfrage.")
    End Function

    ''' <summary>
    ''' Stores one uploaded recipe: uid 0 is a new one; a change or deletion is taken only when it
    ''' was based on the current version (else "conflict"); an upload of a deleted recipe restores it.
    ''' </summary>
    Private Shared Function Hochladen(konto As Konto, rezept As Dictionary(Of String, Object)) As Dictionary(Of String, Object)
        Dim uid = CLng(rezept("uid")), basis = CLng(rezept("baseVersion")), gelöscht = CBool(rezept("deleted"))
        Dim ergebnis As New Dictionary(Of String, Object) From {{"uid", uid}, {"conflict", False}}
        Dim vorhanden = konto.Rezepte.FirstOrDefault(Function(r) CLng(r("uid")) = uid)
        If uid = 0 Then
            konto.LetzteUid += 1
            uid = konto.LetzteUid
        ElseIf vorhanden Is Nothing OrElse (Not CBool(vorhanden("deleted")) AndAlso CLng(vorhanden("version")) <> basis) Then
            ergebnis("conflict") = True
            Return ergebnis
        End If
        konto.Revision += 1
        Dim neu As New Dictionary(Of String, Object)(rezept)
        neu.Remove("baseVersion")
        neu("uid") = uid
        neu("version") = konto.Revision
        If gelöscht Then
            ' The deleted recipe keeps its last content, for the list of deleted recipes.
            neu = New Dictionary(Of String, Object)(vorhanden)
            neu("version") = konto.Revision
            neu("deleted") = True
        End If
        konto.Rezepte.Remove(vorhanden)
        konto.Rezepte.Add(neu)
        ergebnis("uid") = uid
        ergebnis("version") = konto.Revision
        Return ergebnis
    End Function

    Private Function Seite(ticket As String) As String
        SyncLock konten
            Dim werte As String() = Nothing
            If ticket Is Nothing OrElse Not tickets.TryGetValue(ticket, werte) Then Throw New Fehler(404, "Der Link ist ungültig.")
            Dim konto = konten.First(Function(k) k.Token = werte(1))
            Dim tage = TageÜbrig(konto)
            Dim text = If(werte(0) = "/orders/addOrder",
                "<h2>Kochbuch syncro bestellen</h2><p>Bezahlen ist bei diesem Stand-in nicht möglich; das Konto bleibt unbezahlt.</p>",
                "<h2>Ihr Konto</h2>")
            Return "<html><head><meta charset=""utf-8""><title>Kochbuch syncro</title></head><body>" & text &
                "<p>E-Mail: " & WebUtility.HtmlEncode(konto.Email) & "</p><p>" &
                If(tage >= 0, "Noch " & tage & " Tage aktiv.", "Seit " & -tage & " Tagen abgelaufen.") & "</p></body></html>"
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        listener.Close()
    End Sub
End Class
