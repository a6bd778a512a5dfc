Imports System.IO
Imports Mono.Data.Sqlite

''' <summary>
''' Reads and writes the cookbook file (Rezepte.rez), the menus file (Menüs.mnu) and the export
''' file (.reze): each is an SQLite database with the tables below; a file holds the recipe tables,
''' the menu tables or both. Saving rewrites the tables in one transaction.
''' </summary>
Public Class Database

    ''' <summary>
    ''' Every statement is CREATE ... IF NOT EXISTS, so running the schema on each open adds the
    ''' missing tables to a new or partial file and leaves existing rows alone. The Position columns
    ''' keep list order, and RezeptKategorien has one row for each recipe-category pair.
    ''' </summary>
    Private Const Schema As String =
        "CREATE TABLE IF NOT EXISTS Rezepte (Key INTEGER PRIMARY KEY, Uid INTEGER, Name TEXT, Quelle TEXT, Zutaten TEXT, Zubereitung TEXT, Anmerkung TEXT, Personenzahl TEXT, Zubereitungszeit TEXT, Kochzeit TEXT, Bewertung INTEGER, Schwierigkeitsgrad INTEGER, Modified INTEGER);" &
        "CREATE TABLE IF NOT EXISTS Kategorien (Key INTEGER PRIMARY KEY, Position INTEGER, Name TEXT, Beschreibung TEXT);" &
        "CREATE TABLE IF NOT EXISTS RezeptKategorien (RezeptKey INTEGER, KategorieKey INTEGER);" &
        "CREATE TABLE IF NOT EXISTS RezeptBilder (RezeptKey INTEGER, Position INTEGER, Name TEXT);" &
        "CREATE TABLE IF NOT EXISTS Sync (Name TEXT PRIMARY KEY, Wert TEXT);" &
        "CREATE TABLE IF NOT EXISTS Menues (Position INTEGER, Name TEXT, Beschreibung TEXT);" &
        "CREATE TABLE IF NOT EXISTS Menuepunkte (Menue INTEGER, Position INTEGER, Name TEXT);" &
        "CREATE TABLE IF NOT EXISTS MenueRezepte (Menue INTEGER, Menuepunkt INTEGER, Position INTEGER, Name TEXT, RezeptKey INTEGER);"

    ''' <summary>
    ''' Throws when the SQLite library can't be loaded.
    ''' </summary>
    Public Shared Sub CheckDatabaseDLLs()
        ' An in-memory database makes the native SQLite library load and run a query without
        ' touching any file.
        Using connection As New SqliteConnection("Data Source=:memory:")
            connection.Open()
            Using command As New SqliteCommand("SELECT sqlite_version()", connection)
                command.ExecuteScalar()
            End Using
        End Using
    End Sub

    Private Shared Function Open(datei As String) As SqliteConnection
        Dim connection As New SqliteConnection("Data Source=" & datei & ";Version=3")
        connection.Open()
        ' Runs on every open, so a file that holds only menu tables also gets the recipe tables,
        ' and the other way round.
        Execute(connection, Schema)
        Return connection
    End Function

    Private Shared Sub Execute(connection As SqliteConnection, sql As String, ParamArray values As Object())
        Using command As New SqliteCommand(sql, connection)
            For i = 0 To values.Length - 1
                ' Parameters are named by position: values(2) binds @p2. Nothing is stored as an
                ' empty string, not NULL, which the loaders' GetString calls rely on.
                command.Parameters.AddWithValue("@p" & i, If(values(i), String.Empty))
            Next
            command.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Yields the same reader for each row, so a row's values must be read before the loop moves
    ''' on; the command and the reader are disposed when the loop ends or is left early.
    ''' </summary>
    Private Shared Iterator Function Query(connection As SqliteConnection, sql As String) As IEnumerable(Of SqliteDataReader)
        Using command As New SqliteCommand(sql, connection)
            Using reader = command.ExecuteReader()
                While reader.Read()
                    Yield reader
                End While
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads recipes, categories and sync account of the file into data.
    ''' </summary>
    Friend Shared Sub LoadKochbuch(datei As String, data As KochbuchData)
        Using connection = Open(datei)
            For Each r In Query(connection, "SELECT Key, Uid, Name, Quelle, Zutaten, Zubereitung, Anmerkung, Personenzahl, Zubereitungszeit, Kochzeit, Bewertung, Schwierigkeitsgrad, Modified FROM Rezepte ORDER BY Key")
                data.AddRecipe(New Rezept With {.Key = r.GetInt32(0), .Uid = r.GetInt64(1), .Name = r.GetString(2), .Quelle = r.GetString(3),
                               .Zutaten = r.GetString(4), .Zubereitung = r.GetString(5), .Anmerkung = r.GetString(6), .Personenzahl = r.GetString(7),
                               .Zubereitungszeit = r.GetString(8), .Kochzeit = r.GetString(9), .Bewertung = r.GetInt32(10),
                               .Schwierigkeitsgrad = r.GetInt32(11), .Modified = r.GetInt32(12) <> 0})
            Next
            For Each r In Query(connection, "SELECT Key, Name, Beschreibung FROM Kategorien ORDER BY Position")
                ' Each category is appended at the current end, and ORDER BY Position rebuilds the
                ' saved list order.
                data.AddCategory(New Kategorie(r.GetString(1), r.GetString(2)) With {.Key = r.GetInt32(0)}, data.Kategorien.Count)
            Next
            For Each r In Query(connection, "SELECT RezeptKey, KategorieKey FROM RezeptKategorien")
                ' Must run after the recipes are loaded; links whose recipe is not found are
                ' skipped by ?..
                data.FindRezeptByKey(r.GetInt32(0))?.Kategorien.Add(r.GetInt32(1))
            Next
            ' Ordered by Position, so each recipe's Bilder list comes back in the order
            ' SaveKochbuch wrote it.
            For Each r In Query(connection, "SELECT RezeptKey, Name FROM RezeptBilder ORDER BY RezeptKey, Position")
                data.FindRezeptByKey(r.GetInt32(0))?.Bilder.Add(r.GetString(1))
            Next
            For Each r In Query(connection, "SELECT Name, Wert FROM Sync")
                ' Email and Token go to the sync account; any other name is kept in SyncWerte.
                Select Case r.GetString(0)
                    Case "Email" : data.Sync.Email = r.GetString(1)
                    Case "Token" : data.Sync.Token = r.GetString(1)
                    Case Else : data.SyncWerte(r.GetString(0)) = r.GetString(1)
                End Select
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Writes the recipes given (with the categories of data) and the sync account into the file.
    ''' </summary>
    Friend Shared Sub SaveKochbuch(datei As String, data As KochbuchData, rezepte As IEnumerable(Of Rezept))
        Using connection = Open(datei)
            ' Everything is deleted and rewritten, then committed at the end; if an insert throws,
            ' the transaction is disposed without Commit and rolled back.
            Using transaction = connection.BeginTransaction()
                Execute(connection, "DELETE FROM Rezepte; DELETE FROM Kategorien; DELETE FROM RezeptKategorien; DELETE FROM RezeptBilder; DELETE FROM Sync;")
                ' Only the recipes passed are written, so recipes not in rezepte drop out of the
                ' file, while the categories are all taken from data.
                For Each r In rezepte
                    Execute(connection, "INSERT INTO Rezepte VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12)",
                            r.Key, r.Uid, r.Name, r.Quelle, r.Zutaten, r.Zubereitung, r.Anmerkung, r.Personenzahl, r.Zubereitungszeit, r.Kochzeit, r.Bewertung, r.Schwierigkeitsgrad, If(r.Modified, 1, 0))
                    For Each k In r.Kategorien
                        Execute(connection, "INSERT INTO RezeptKategorien VALUES (@p0, @p1)", r.Key, k)
                    Next
                    For i = 0 To r.Bilder.Count - 1
                        ' i becomes Position, which keeps the order of the pictures.
                        Execute(connection, "INSERT INTO RezeptBilder VALUES (@p0, @p1, @p2)", r.Key, i, r.Bilder(i))
                    Next
                Next
                For i = 0 To data.Kategorien.Count - 1
                    ' Position is the list index, which LoadKochbuch's ORDER BY Position turns
                    ' back into order.
                    Execute(connection, "INSERT INTO Kategorien VALUES (@p0, @p1, @p2, @p3)", data.Kategorien(i).Key, i, data.Kategorien(i).Name, data.Kategorien(i).Beschreibung)
                Next
                ' Email and Token are always written, as empty strings when they are Nothing.
                Execute(connection, "INSERT INTO Sync VALUES ('Email', @p0), ('Token', @p1)", data.Sync.Email, data.Sync.Token)
                For Each wert In data.SyncWerte
                    Execute(connection, "INSERT INTO Sync VALUES (@p0, @p1)", wert.Key, wert.Value)
                Next
                transaction.Commit()
            End Using
        End Using
    End Sub

    Friend Shared Function LoadMenüs(datei As String) As Menüs
        Dim menüs As New Menüs
        Using connection = Open(datei)
            ' Menues has no key column: a menu's index in menüs is its identity, and the other two
            ' tables refer to it by that index.
            For Each r In Query(connection, "SELECT Name, Beschreibung FROM Menues ORDER BY Position")
                menüs.Add(New Menü(r.GetString(0), r.GetString(1)))
            Next
            For Each r In Query(connection, "SELECT Menue, Name FROM Menuepunkte ORDER BY Menue, Position")
                ' The Menue column is used as the index into menüs, which holds because SaveMenüs
                ' writes the positions as 0 to n-1 and they are loaded in that order.
                menüs(r.GetInt32(0)).Menüpunkte.Add(New Menüpunkt With {.Name = r.GetString(1)})
            Next
            For Each r In Query(connection, "SELECT Menue, Menuepunkt, Name, RezeptKey FROM MenueRezepte ORDER BY Menue, Menuepunkt, Position")
                ' Menuepunkt is likewise the index into the menu's Menüpunkte, loaded just before.
                menüs(r.GetInt32(0)).Menüpunkte(r.GetInt32(1)).Rezepte.Add(New MenüRezept(r.GetString(2), r.GetInt32(3)))
            Next
        End Using
        Return menüs
    End Function

    Friend Shared Sub SaveMenüs(datei As String, menüs As Menüs)
        Using connection = Open(datei)
            Using transaction = connection.BeginTransaction()
                Execute(connection, "DELETE FROM Menues; DELETE FROM Menuepunkte; DELETE FROM MenueRezepte;")
                For m = 0 To menüs.Count - 1
                    ' m is written as Position and is also the index that Menuepunkte and
                    ' MenueRezepte store in their Menue column.
                    Execute(connection, "INSERT INTO Menues VALUES (@p0, @p1, @p2)", m, menüs(m).Name, menüs(m).Beschreibung)
                    For p = 0 To menüs(m).Menüpunkte.Count - 1
                        Dim punkt = menüs(m).Menüpunkte(p)
                        Execute(connection, "INSERT INTO Menuepunkte VALUES (@p0, @p1, @p2)", m, p, punkt.Name)
                        For r = 0 To punkt.Rezepte.Count - 1
                            Execute(connection, "INSERT INTO MenueRezepte VALUES (@p0, @p1, @p2, @p3, @p4)", m, p, r, punkt.Rezepte(r).Name, punkt.Rezepte(r).Key)
                        Next
                    Next
                Next
                transaction.Commit()
            End Using
        End Using
    End Sub
End Class
