Imports System.IO
Imports ValdaVio.Kochbuch
Imports ValdaVio.TranslationLib
Imports ValdaVio.UpdateLib

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Sets up what Sub Main sets up before the main window is made, in a new temporary folder used
''' as portable program folder: settings, translation and updater.
''' </summary>
Public Module Umgebung
    Public Function NeuerOrdner() As String
        Dim ordner = Path.Combine(Path.GetTempPath(), "KochbuchTest", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(ordner)
        Return ordner & Path.DirectorySeparatorChar
    End Function

    Public Function Starten(Optional sprache As String = "German") As String
        Dim ordner = NeuerOrdner()
        Threading.SynchronizationContext.SetSynchronizationContext(New TestKontext())
        mdlKochbuch.Portable = True
        mdlKochbuch.UpdateEnabled = True
        mdlKochbuch.Speicherung = ordner
        mdlKochbuch.Einstellungen = New clsEinstellungen(ordner, ordner)
        mdlKochbuch.Einstellungen.Intro = False
        mdlKochbuch.Einstellungen.AutoUpdate = False
        mdlKochbuch.Übersetzen = New Translation(Path.Combine(ordner, "Sprachen"), ValdaVio.Kochbuch.My.Resources.Resources.English)
        ValdaVio.KochbuchLib.KochbuchManager.Übersetzen = mdlKochbuch.Übersetzen
        mdlKochbuch.Übersetzen.AddLanguage("German", "Deutsch", ValdaVio.Kochbuch.My.Resources.Resources.German)
        mdlKochbuch.Übersetzen.AddLanguage("English", "English", ValdaVio.Kochbuch.My.Resources.Resources.English)
        mdlKochbuch.Einstellungen.ProgrammSprache = sprache
        mdlKochbuch.Übersetzen.Load(sprache)
        mdlKochbuch.ProgrammUpdate = New Update("Kochbuch", "Kochbuch.exe", New Version(4, 0, 0), ordner, ordner, Path.Combine(ordner, "UpdateServer.txt"), {"https://update.example/kochbuchneu/"}, "0")
        Return ordner
    End Function

    ''' <summary>
    ''' Puts the browser stand-in (stubs/Browser) first on PATH; it notes each address it is given in
    ''' the file returned.
    ''' </summary>
    Public Function BrowserStandIn(ordner As String) As String
        Dim log = ordner & "browser.txt"
        Environment.SetEnvironmentVariable("BROWSER_STANDIN_LOG", log)
        Dim stubs = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/Browser"))
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(stubs) Then Environment.SetEnvironmentVariable("PATH", stubs & ":" & Environment.GetEnvironmentVariable("PATH"))
        Return log
    End Function

    ''' <summary>
    ''' Runs the action and returns the address that it handed to the browser stand-in.
    ''' </summary>
    Public Function Öffnet(log As String, aktion As Action) As String
        Dim vorher = If(File.Exists(log), File.ReadAllLines(log).Length, 0)
        aktion()
        WartenBis(Function() File.Exists(log) AndAlso File.ReadAllLines(log).Length > vorher)
        Return File.ReadAllLines(log).Last
    End Function

    ''' <summary>
    ''' Lets posted events and timers run, as the message loop would.
    ''' </summary>
    Public Sub Warten(Optional millisekunden As Integer = 300)
        Dim ende = Date.Now.AddMilliseconds(millisekunden)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Date.Now < ende
    End Sub

    ''' <summary>
    ''' Lets the message loop run until the condition holds, at most the given time.
    ''' </summary>
    Public Function WartenBis(bedingung As Func(Of Boolean), Optional millisekunden As Integer = 10000) As Boolean
        Dim ende = Date.Now.AddMilliseconds(millisekunden)
        Do Until bedingung()
            If Date.Now > ende Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Makes and shows the main window as Sub Main does, without the blocking message loop.
    ''' </summary>
    Public Function Hauptfenster() As formKochbuch
        Dim fenster As New formKochbuch(mdlKochbuch.Einstellungen)
        fenster.Show()
        WartenBis(Function() Feld(Of ComboBox)(fenster, "cmbKategorien").Items.Count > 0)
        Warten()
        Return fenster
    End Function

    ''' <summary>
    ''' A private member of an object of the program, e.g. a control or a handler.
    ''' </summary>
    Public Function Feld(Of T)(objekt As Object, name As String) As T
        Dim typ = objekt.GetType
        Do
            Dim f = typ.GetField(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
            If f IsNot Nothing Then Return CType(f.GetValue(objekt), T)
            Dim p = typ.GetProperty(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
            If p IsNot Nothing Then Return CType(p.GetValue(objekt), T)
            typ = typ.BaseType
        Loop While typ IsNot Nothing
        Throw New MissingMemberException(objekt.GetType.Name, name)
    End Function

    ''' <summary>
    ''' How many of the handlers of an object's event are the named method.
    ''' </summary>
    Public Function Handler(objekt As Object, ereignis As String, methode As String) As Integer
        Dim liste = Feld(Of [Delegate])(objekt, ereignis & "Event")
        Return If(liste Is Nothing, 0, liste.GetInvocationList.Count(Function(h) h.Method.Name = methode))
    End Function

    Public Sub Aufrufen(objekt As Object, name As String, ParamArray args As Object())
        Dim typ = objekt.GetType
        While typ.GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.DeclaredOnly) Is Nothing
            typ = typ.BaseType
        End While
        typ.GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.DeclaredOnly).Invoke(objekt, args)
    End Sub

    Public Sub Klicken(objekt As Object, handler As String)
        Aufrufen(objekt, handler, objekt, EventArgs.Empty)
    End Sub
End Module

''' <summary>
''' As on the program's UI thread: what the libraries post arrives through this thread's message
''' loop (Warten, or a modal dialog's loop), through a control of its own for each test.
''' </summary>
Friend NotInheritable Class TestKontext
    Inherits Threading.SynchronizationContext

    Private ReadOnly ziel As New Control()

    Public Sub New()
        ziel.CreateControl()
        ziel.Handle.ToInt64()
    End Sub

    Public Overrides Sub Post(d As Threading.SendOrPostCallback, state As Object)
        ziel.BeginInvoke(d, state)
    End Sub

    Public Overrides Sub Send(d As Threading.SendOrPostCallback, state As Object)
        ziel.Invoke(d, state)
    End Sub

    Public Overrides Function CreateCopy() As Threading.SynchronizationContext
        Return Me
    End Function
End Class
