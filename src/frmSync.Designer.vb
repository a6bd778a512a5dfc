<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSync
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSync))
        Me.pnlStart = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdAktivieren = New System.Windows.Forms.Button()
        Me.lblWebsiteInfo = New System.Windows.Forms.LinkLabel()
        Me.cmdTokenVorhanden = New System.Windows.Forms.Button()
        Me.cmdSpäter = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlPush = New System.Windows.Forms.Panel()
        Me.pgbPush = New System.Windows.Forms.ProgressBar()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlFertig = New System.Windows.Forms.Panel()
        Me.cmdLogout = New System.Windows.Forms.Button()
        Me.cmdBestellen = New System.Windows.Forms.Button()
        Me.lblAktiv = New System.Windows.Forms.Label()
        Me.cmdSchließen = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtToken = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmdEnableSync = New System.Windows.Forms.Button()
        Me.tmrHeight = New System.Windows.Forms.Timer(Me.components)
        Me.erpSync = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.pnlTokenEingabe = New System.Windows.Forms.Panel()
        Me.cmdZurück = New System.Windows.Forms.Button()
        Me.cmdAktivierenTokenVorhanden = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTokenVorhanden = New System.Windows.Forms.TextBox()
        Me.pnlNeu = New System.Windows.Forms.Panel()
        Me.lnkAGB = New System.Windows.Forms.LinkLabel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkAGB = New System.Windows.Forms.CheckBox()
        Me.cmdZurückNeu = New System.Windows.Forms.Button()
        Me.cmdStartNeu = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtNewEmail = New System.Windows.Forms.TextBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.pnlStart.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlPush.SuspendLayout()
        Me.pnlFertig.SuspendLayout()
        CType(Me.erpSync, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTokenEingabe.SuspendLayout()
        Me.pnlNeu.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlStart
        '
        Me.pnlStart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlStart.Controls.Add(Me.TableLayoutPanel1)
        Me.pnlStart.Controls.Add(Me.Label2)
        Me.pnlStart.Enabled = False
        Me.pnlStart.Location = New System.Drawing.Point(0, 0)
        Me.pnlStart.Name = "pnlStart"
        Me.pnlStart.Size = New System.Drawing.Size(392, 240)
        Me.pnlStart.TabIndex = 4
        Me.pnlStart.Visible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdAktivieren, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblWebsiteInfo, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdTokenVorhanden, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdSpäter, 1, 3)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 38)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(386, 199)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label1, 2)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.MaximumSize = New System.Drawing.Size(390, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(389, 102)
        Me.Label1.TabIndex = 3
        Me.Label1.Tag = "SyncroErklärung"
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'cmdAktivieren
        '
        Me.cmdAktivieren.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAktivieren.Location = New System.Drawing.Point(3, 118)
        Me.cmdAktivieren.Name = "cmdAktivieren"
        Me.cmdAktivieren.Size = New System.Drawing.Size(177, 23)
        Me.cmdAktivieren.TabIndex = 0
        Me.cmdAktivieren.Tag = "NeueSynchronisierung"
        Me.cmdAktivieren.Text = "Neue Synchronisierung starten"
        Me.cmdAktivieren.UseVisualStyleBackColor = True
        '
        'lblWebsiteInfo
        '
        Me.lblWebsiteInfo.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblWebsiteInfo, 2)
        Me.lblWebsiteInfo.Location = New System.Drawing.Point(3, 102)
        Me.lblWebsiteInfo.Name = "lblWebsiteInfo"
        Me.lblWebsiteInfo.Size = New System.Drawing.Size(265, 13)
        Me.lblWebsiteInfo.TabIndex = 4
        Me.lblWebsiteInfo.TabStop = True
        Me.lblWebsiteInfo.Text = "https://www.rezeptsync.example/de/kochbuch/syncro"
        '
        'cmdTokenVorhanden
        '
        Me.cmdTokenVorhanden.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdTokenVorhanden.Location = New System.Drawing.Point(3, 147)
        Me.cmdTokenVorhanden.Name = "cmdTokenVorhanden"
        Me.cmdTokenVorhanden.Size = New System.Drawing.Size(206, 23)
        Me.cmdTokenVorhanden.TabIndex = 1
        Me.cmdTokenVorhanden.Tag = "MitBestehendemKochbuch"
        Me.cmdTokenVorhanden.Text = "Mit bestehendem Kochbuch verbinden"
        Me.cmdTokenVorhanden.UseVisualStyleBackColor = True
        '
        'cmdSpäter
        '
        Me.cmdSpäter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSpäter.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdSpäter.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSpäter.Location = New System.Drawing.Point(317, 173)
        Me.cmdSpäter.Name = "cmdSpäter"
        Me.cmdSpäter.Size = New System.Drawing.Size(75, 23)
        Me.cmdSpäter.TabIndex = 2
        Me.cmdSpäter.Tag = "Später"
        Me.cmdSpäter.Text = "Später"
        Me.cmdSpäter.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(368, 25)
        Me.Label2.TabIndex = 4
        Me.Label2.Tag = "OnlineSynchronisierung"
        Me.Label2.Text = "Online Synchronisierung"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlPush
        '
        Me.pnlPush.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPush.Controls.Add(Me.pgbPush)
        Me.pnlPush.Controls.Add(Me.lblProgress)
        Me.pnlPush.Controls.Add(Me.Label3)
        Me.pnlPush.Controls.Add(Me.Label4)
        Me.pnlPush.Enabled = False
        Me.pnlPush.Location = New System.Drawing.Point(0, 0)
        Me.pnlPush.Name = "pnlPush"
        Me.pnlPush.Size = New System.Drawing.Size(392, 149)
        Me.pnlPush.TabIndex = 5
        Me.pnlPush.Visible = False
        '
        'pgbPush
        '
        Me.pgbPush.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pgbPush.Location = New System.Drawing.Point(36, 98)
        Me.pgbPush.Name = "pgbPush"
        Me.pgbPush.Size = New System.Drawing.Size(319, 23)
        Me.pgbPush.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.pgbPush.TabIndex = 6
        '
        'lblProgress
        '
        Me.lblProgress.AutoSize = True
        Me.lblProgress.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblProgress.Location = New System.Drawing.Point(38, 125)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(0, 13)
        Me.lblProgress.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(86, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(214, 25)
        Me.Label3.TabIndex = 4
        Me.Label3.Tag = "ErsteSynchronisierung"
        Me.Label3.Text = "Erste Synchronisierung"
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(372, 36)
        Me.Label4.TabIndex = 3
        Me.Label4.Tag = "ErsteSynchronisierungBeschreibung"
        Me.Label4.Text = "Ihre aktuellen Rezeptdaten werden nun erstmals zum Server hochgeladen."
        '
        'pnlFertig
        '
        Me.pnlFertig.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlFertig.Controls.Add(Me.txtEmail)
        Me.pnlFertig.Controls.Add(Me.cmdLogout)
        Me.pnlFertig.Controls.Add(Me.cmdBestellen)
        Me.pnlFertig.Controls.Add(Me.lblAktiv)
        Me.pnlFertig.Controls.Add(Me.cmdSchließen)
        Me.pnlFertig.Controls.Add(Me.Label9)
        Me.pnlFertig.Controls.Add(Me.txtToken)
        Me.pnlFertig.Controls.Add(Me.Label6)
        Me.pnlFertig.Controls.Add(Me.Label7)
        Me.pnlFertig.Controls.Add(Me.cmdEnableSync)
        Me.pnlFertig.Enabled = False
        Me.pnlFertig.Location = New System.Drawing.Point(0, 0)
        Me.pnlFertig.Name = "pnlFertig"
        Me.pnlFertig.Size = New System.Drawing.Size(392, 287)
        Me.pnlFertig.TabIndex = 5
        Me.pnlFertig.Visible = False
        '
        'cmdLogout
        '
        Me.cmdLogout.Location = New System.Drawing.Point(17, 212)
        Me.cmdLogout.Name = "cmdLogout"
        Me.cmdLogout.Size = New System.Drawing.Size(75, 23)
        Me.cmdLogout.TabIndex = 9
        Me.cmdLogout.Tag = "LogoutSyncro"
        Me.cmdLogout.Text = "Abmelden"
        Me.cmdLogout.UseVisualStyleBackColor = True
        '
        'cmdBestellen
        '
        Me.cmdBestellen.AutoSize = True
        Me.cmdBestellen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdBestellen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdBestellen.Location = New System.Drawing.Point(12, 255)
        Me.cmdBestellen.Name = "cmdBestellen"
        Me.cmdBestellen.Size = New System.Drawing.Size(159, 22)
        Me.cmdBestellen.TabIndex = 2
        Me.cmdBestellen.Tag = "BestellenDreiJahre"
        Me.cmdBestellen.Text = "Jetzt kostenpflichtig bestellen"
        Me.cmdBestellen.UseVisualStyleBackColor = True
        '
        'lblAktiv
        '
        Me.lblAktiv.AutoSize = True
        Me.lblAktiv.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblAktiv.Location = New System.Drawing.Point(13, 238)
        Me.lblAktiv.Name = "lblAktiv"
        Me.lblAktiv.Size = New System.Drawing.Size(216, 13)
        Me.lblAktiv.TabIndex = 8
        Me.lblAktiv.Text = "Die Synchronisierung ist noch ... Tage aktiv."
        '
        'cmdSchließen
        '
        Me.cmdSchließen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSchließen.Location = New System.Drawing.Point(300, 255)
        Me.cmdSchließen.Name = "cmdSchließen"
        Me.cmdSchließen.Size = New System.Drawing.Size(75, 23)
        Me.cmdSchließen.TabIndex = 3
        Me.cmdSchließen.Tag = "Schließen"
        Me.cmdSchließen.Text = "Schließen"
        Me.cmdSchließen.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(31, 190)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(324, 15)
        Me.Label9.TabIndex = 6
        Me.Label9.Tag = "CodeWiederNachlesen"
        Me.Label9.Text = "Diesen Code können Sie hier jeder Zeit wieder nachlesen."
        '
        'txtToken
        '
        Me.txtToken.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtToken.Location = New System.Drawing.Point(89, 156)
        Me.txtToken.Name = "txtToken"
        Me.txtToken.ReadOnly = True
        Me.txtToken.Size = New System.Drawing.Size(209, 30)
        Me.txtToken.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(41, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(305, 25)
        Me.Label6.TabIndex = 4
        Me.Label6.Tag = "ErsteSynchroniserungErfolgreich"
        Me.Label6.Text = "Erste Synchroniserung erfolgreich"
        '
        'Label7
        '
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(12, 42)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(367, 84)
        Me.Label7.TabIndex = 3
        Me.Label7.Tag = "ErsteSyncErfolgreichErklärung"
        Me.Label7.Text = resources.GetString("Label7.Text")
        '
        'cmdEnableSync
        '
        Me.cmdEnableSync.AutoSize = True
        Me.cmdEnableSync.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdEnableSync.Location = New System.Drawing.Point(199, 212)
        Me.cmdEnableSync.Name = "cmdEnableSync"
        Me.cmdEnableSync.Size = New System.Drawing.Size(189, 23)
        Me.cmdEnableSync.TabIndex = 1
        Me.cmdEnableSync.Text = "Synchronisierung pausieren"
        Me.cmdEnableSync.UseVisualStyleBackColor = True
        '
        'tmrHeight
        '
        Me.tmrHeight.Interval = 30
        '
        'erpSync
        '
        Me.erpSync.ContainerControl = Me
        '
        'pnlTokenEingabe
        '
        Me.pnlTokenEingabe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTokenEingabe.Controls.Add(Me.cmdZurück)
        Me.pnlTokenEingabe.Controls.Add(Me.cmdAktivierenTokenVorhanden)
        Me.pnlTokenEingabe.Controls.Add(Me.Label5)
        Me.pnlTokenEingabe.Controls.Add(Me.txtTokenVorhanden)
        Me.pnlTokenEingabe.Enabled = False
        Me.pnlTokenEingabe.Location = New System.Drawing.Point(0, 0)
        Me.pnlTokenEingabe.Name = "pnlTokenEingabe"
        Me.pnlTokenEingabe.Size = New System.Drawing.Size(392, 160)
        Me.pnlTokenEingabe.TabIndex = 10
        Me.pnlTokenEingabe.Visible = False
        '
        'cmdZurück
        '
        Me.cmdZurück.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdZurück.Location = New System.Drawing.Point(12, 120)
        Me.cmdZurück.Name = "cmdZurück"
        Me.cmdZurück.Size = New System.Drawing.Size(75, 23)
        Me.cmdZurück.TabIndex = 2
        Me.cmdZurück.Tag = "Zurück"
        Me.cmdZurück.Text = "Zurück"
        Me.cmdZurück.UseVisualStyleBackColor = True
        '
        'cmdAktivierenTokenVorhanden
        '
        Me.cmdAktivierenTokenVorhanden.Enabled = False
        Me.cmdAktivierenTokenVorhanden.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAktivierenTokenVorhanden.Location = New System.Drawing.Point(300, 120)
        Me.cmdAktivierenTokenVorhanden.Name = "cmdAktivierenTokenVorhanden"
        Me.cmdAktivierenTokenVorhanden.Size = New System.Drawing.Size(75, 23)
        Me.cmdAktivierenTokenVorhanden.TabIndex = 1
        Me.cmdAktivierenTokenVorhanden.Tag = "Start"
        Me.cmdAktivierenTokenVorhanden.Text = "Start"
        Me.cmdAktivierenTokenVorhanden.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(367, 71)
        Me.Label5.TabIndex = 8
        Me.Label5.Tag = "MitBestehendemBeschreibung"
        Me.Label5.Text = "Geben Sie hier den Code ein, der bei der ersten Synchronisation angezeigt wurde." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Noch nicht synchronisiert? Dann gehen Sie zurück und starten eine neue " & _
            "Synchronisation."
        '
        'txtTokenVorhanden
        '
        Me.txtTokenVorhanden.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTokenVorhanden.Location = New System.Drawing.Point(89, 83)
        Me.txtTokenVorhanden.MaxLength = 12
        Me.txtTokenVorhanden.Name = "txtTokenVorhanden"
        Me.txtTokenVorhanden.Size = New System.Drawing.Size(209, 30)
        Me.txtTokenVorhanden.TabIndex = 0
        '
        'pnlNeu
        '
        Me.pnlNeu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlNeu.Controls.Add(Me.lnkAGB)
        Me.pnlNeu.Controls.Add(Me.Label10)
        Me.pnlNeu.Controls.Add(Me.chkAGB)
        Me.pnlNeu.Controls.Add(Me.cmdZurückNeu)
        Me.pnlNeu.Controls.Add(Me.cmdStartNeu)
        Me.pnlNeu.Controls.Add(Me.Label8)
        Me.pnlNeu.Controls.Add(Me.txtNewEmail)
        Me.pnlNeu.Enabled = False
        Me.pnlNeu.Location = New System.Drawing.Point(0, 0)
        Me.pnlNeu.Name = "pnlNeu"
        Me.pnlNeu.Size = New System.Drawing.Size(392, 200)
        Me.pnlNeu.TabIndex = 11
        Me.pnlNeu.Visible = False
        '
        'lnkAGB
        '
        Me.lnkAGB.AutoSize = True
        Me.lnkAGB.Location = New System.Drawing.Point(13, 120)
        Me.lnkAGB.Name = "lnkAGB"
        Me.lnkAGB.Size = New System.Drawing.Size(171, 13)
        Me.lnkAGB.TabIndex = 1
        Me.lnkAGB.TabStop = True
        Me.lnkAGB.Tag = "AGB"
        Me.lnkAGB.Text = "Allgemeine Geschäftsbedingungen"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(13, 84)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(51, 17)
        Me.Label10.TabIndex = 10
        Me.Label10.Tag = "EMail"
        Me.Label10.Text = "E-Mail:"
        '
        'chkAGB
        '
        Me.chkAGB.AutoSize = True
        Me.chkAGB.Location = New System.Drawing.Point(16, 142)
        Me.chkAGB.Name = "chkAGB"
        Me.chkAGB.Size = New System.Drawing.Size(138, 17)
        Me.chkAGB.TabIndex = 2
        Me.chkAGB.Tag = "StimmeAGBZu"
        Me.chkAGB.Text = "Ich Stimme den AGB zu"
        Me.chkAGB.UseVisualStyleBackColor = True
        '
        'cmdZurückNeu
        '
        Me.cmdZurückNeu.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdZurückNeu.Location = New System.Drawing.Point(12, 166)
        Me.cmdZurückNeu.Name = "cmdZurückNeu"
        Me.cmdZurückNeu.Size = New System.Drawing.Size(75, 23)
        Me.cmdZurückNeu.TabIndex = 4
        Me.cmdZurückNeu.Tag = "Zurück"
        Me.cmdZurückNeu.Text = "Zurück"
        Me.cmdZurückNeu.UseVisualStyleBackColor = True
        '
        'cmdStartNeu
        '
        Me.cmdStartNeu.Enabled = False
        Me.cmdStartNeu.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdStartNeu.Location = New System.Drawing.Point(300, 166)
        Me.cmdStartNeu.Name = "cmdStartNeu"
        Me.cmdStartNeu.Size = New System.Drawing.Size(75, 23)
        Me.cmdStartNeu.TabIndex = 3
        Me.cmdStartNeu.Tag = "Start"
        Me.cmdStartNeu.Text = "Start"
        Me.cmdStartNeu.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(8, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(367, 69)
        Me.Label8.TabIndex = 8
        Me.Label8.Tag = "NeuSynchronisierungBeschreibung"
        Me.Label8.Text = "Hier können Sie eine neue Synchronisierung erstellen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Geben Sie unbedingt " & _
            "Ihre richtige E-Mail Adresse an!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Bereits synchronisiert? Dann gehen Sie zurück und geben Ihren Code e" & _
            "in."
        '
        'txtNewEmail
        '
        Me.txtNewEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewEmail.Location = New System.Drawing.Point(85, 81)
        Me.txtNewEmail.Name = "txtNewEmail"
        Me.txtNewEmail.Size = New System.Drawing.Size(235, 23)
        Me.txtNewEmail.TabIndex = 0
        '
        'txtEmail
        '
        Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.Location = New System.Drawing.Point(89, 127)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.ReadOnly = True
        Me.txtEmail.Size = New System.Drawing.Size(209, 23)
        Me.txtEmail.TabIndex = 10
        '
        'frmSync
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(392, 241)
        Me.Controls.Add(Me.pnlStart)
        Me.Controls.Add(Me.pnlTokenEingabe)
        Me.Controls.Add(Me.pnlPush)
        Me.Controls.Add(Me.pnlFertig)
        Me.Controls.Add(Me.pnlNeu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSync"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "Synchronisierung"
        Me.Text = "Synchronisierung"
        Me.pnlStart.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.pnlPush.ResumeLayout(False)
        Me.pnlPush.PerformLayout()
        Me.pnlFertig.ResumeLayout(False)
        Me.pnlFertig.PerformLayout()
        CType(Me.erpSync, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTokenEingabe.ResumeLayout(False)
        Me.pnlTokenEingabe.PerformLayout()
        Me.pnlNeu.ResumeLayout(False)
        Me.pnlNeu.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents pnlStart As Windows.Forms.Panel
    Private WithEvents pnlPush As Windows.Forms.Panel
    Private WithEvents Label3 As Windows.Forms.Label
    Private WithEvents Label4 As Windows.Forms.Label
    Private WithEvents Label2 As Windows.Forms.Label
    Private WithEvents Label1 As Windows.Forms.Label
    Private WithEvents pnlFertig As Windows.Forms.Panel
    Private WithEvents Label6 As Windows.Forms.Label
    Private WithEvents Label7 As Windows.Forms.Label
    Private WithEvents pgbPush As Windows.Forms.ProgressBar
    Private WithEvents lblProgress As Windows.Forms.Label
    Private WithEvents Label9 As Windows.Forms.Label
    Private WithEvents txtToken As Windows.Forms.TextBox
    Private WithEvents tmrHeight As Windows.Forms.Timer
    Private WithEvents erpSync As Windows.Forms.ErrorProvider
    Private WithEvents cmdAktivieren As Windows.Forms.Button
    Private WithEvents cmdSpäter As Windows.Forms.Button
    Private WithEvents cmdSchließen As Windows.Forms.Button
    Private WithEvents txtTokenVorhanden As Windows.Forms.TextBox
    Private WithEvents cmdTokenVorhanden As Windows.Forms.Button
    Private WithEvents pnlTokenEingabe As Windows.Forms.Panel
    Private WithEvents cmdZurück As Windows.Forms.Button
    Private WithEvents cmdAktivierenTokenVorhanden As Windows.Forms.Button
    Private WithEvents Label5 As Windows.Forms.Label
    Private WithEvents cmdEnableSync As Windows.Forms.Button
    Private WithEvents cmdBestellen As Windows.Forms.Button
    Private WithEvents lblAktiv As Windows.Forms.Label
    Private WithEvents pnlNeu As Windows.Forms.Panel
    Private WithEvents cmdZurückNeu As Windows.Forms.Button
    Private WithEvents cmdStartNeu As Windows.Forms.Button
    Private WithEvents Label8 As Windows.Forms.Label
    Private WithEvents txtNewEmail As Windows.Forms.TextBox
    Private WithEvents lnkAGB As Windows.Forms.LinkLabel
    Private WithEvents Label10 As Windows.Forms.Label
    Private WithEvents chkAGB As Windows.Forms.CheckBox
    Private WithEvents TableLayoutPanel1 As Windows.Forms.TableLayoutPanel
    Private WithEvents lblWebsiteInfo As Windows.Forms.LinkLabel
    Private WithEvents cmdLogout As Windows.Forms.Button
    Private WithEvents txtEmail As TextBox
End Class
