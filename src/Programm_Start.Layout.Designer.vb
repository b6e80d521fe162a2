Partial Class Programm_Start
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim KBQueryMenu As System.Windows.Forms.ToolStripMenuItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Programm_Start))
        Me.Menue = New System.Windows.Forms.MenuStrip()
        Me.DateiMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.FileOpenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileCloseMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.FileNewMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileCopyMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileDeleteMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.GaudeamMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.DruckerMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DruckLMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DruckKMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MailSendenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ProgEndMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.KassenbuchMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.KBTabelleMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.KBMaskeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.KontenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PositionenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.JahresübersichtMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.KBücherMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.KBAbschlussMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator()
        Me.SpendenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.KBAnlagenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.GruppenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.GRTabelleMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.GRMaskeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.GRNamSuchMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.GRQueryMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.GRSerienbriefMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.GRKTOminBTGMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.GRAustauschMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.GRLogbuchMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.GRNotizenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MitgliederMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.DBTabelleMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DBMaskeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator()
        Me.DBNamSuchMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DBQueryMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator()
        Me.SEPALastschriftMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.BeitragseinzügeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.DetailRechnungenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SerienbriefMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripSeparator()
        Me.KTOminBTGMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripSeparator()
        Me.DBCompareMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.LogbuchMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotizenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DBAnlagenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllgemeinMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.DTAUSDruckMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SEPAEditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SEPADruckMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripSeparator()
        Me.KennzahlenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripSeparator()
        Me.ErforschenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompactMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DBROMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripSeparator()
        Me.TaschenrechnerMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZeichentabellenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem24 = New System.Windows.Forms.ToolStripSeparator()
        Me.SymboleResetMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EinstellungenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatistikMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.Statistik1Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Statistik2Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Statistik3Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.Statistik4Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZählerMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.ZählerTarifMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ObjekteVerwaltenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem29 = New System.Windows.Forms.ToolStripSeparator()
        Me.ZählerständeErfassenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZählerständeAbrechnenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.LetzteAbrechnungMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.StammdatenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatenbankartMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.DatenfelderMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FunktionenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripSeparator()
        Me.OrdnerMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripSeparator()
        Me.LandescodeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.MailVorlagenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.DatenschutzMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DonateMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpendenToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.SpendenToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HilfeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.HilfeIndexMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SysInfoMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem25 = New System.Windows.Forms.ToolStripSeparator()
        Me.ProgInfoMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem26 = New System.Windows.Forms.ToolStripSeparator()
        Me.TestdatenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem27 = New System.Windows.Forms.ToolStripSeparator()
        Me.AutorMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatenschutzhinweiseMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FensterMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FensterFreeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.FensterHorizontalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FensterVerticalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FensterCascadeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExterneTabellenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SonderfunktionenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator()
        Me.SonderfunktionenMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.SonderfunktionenMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SonderfunktionenMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator42 = New System.Windows.Forms.ToolStripSeparator()
        Me.Mitglieder_Datum_Plus5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Buchungsjahr_Plus1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Zählerständejahr_Plus1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator44 = New System.Windows.Forms.ToolStripSeparator()
        Me.SonderFkt_NeueMitgl = New System.Windows.Forms.ToolStripMenuItem()
        Me.SonderFkt_AnzahlMitglieder = New System.Windows.Forms.ToolStripMenuItem()
        Me.SonderFkt_Beitragswesen = New System.Windows.Forms.ToolStripMenuItem()
        Me.SonderFkt_Feldinhalte = New System.Windows.Forms.ToolStripMenuItem()
        Me.SonderFkt_IBANS = New System.Windows.Forms.ToolStripMenuItem()
        Me.SonderFkt_EMail = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.SonderfunktionenMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.SonderfunktionenMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.SonderFkt_Bezirke = New System.Windows.Forms.ToolStripMenuItem()
        Me.SonderFkt_Ämter = New System.Windows.Forms.ToolStripMenuItem()
        Me.SonderfunktionenMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SonderfunktionenMenuItem17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SonderfunktionenMenuItem18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tools = New System.Windows.Forms.ToolStrip()
        Me.ToolDALabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolDASep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolDAOpen = New System.Windows.Forms.ToolStripButton()
        Me.ToolDAClose = New System.Windows.Forms.ToolStripButton()
        Me.ToolDASep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolDADruckL = New System.Windows.Forms.ToolStripButton()
        Me.ToolDADruckK = New System.Windows.Forms.ToolStripButton()
        Me.ToolDAEMail = New System.Windows.Forms.ToolStripButton()
        Me.ToolDASep3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolDAProgEnd = New System.Windows.Forms.ToolStripButton()
        Me.ToolKBSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolKBLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolKBSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolKBTabelle = New System.Windows.Forms.ToolStripButton()
        Me.ToolKBMaske = New System.Windows.Forms.ToolStripButton()
        Me.ToolKBSep3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolKBQuery = New System.Windows.Forms.ToolStripButton()
        Me.ToolKBSep4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolKBKonten = New System.Windows.Forms.ToolStripButton()
        Me.ToolKBPositionen = New System.Windows.Forms.ToolStripButton()
        Me.ToolKBSep5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolKBücher = New System.Windows.Forms.ToolStripButton()
        Me.ToolMGSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolMGLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolMGSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolMGTabelle = New System.Windows.Forms.ToolStripButton()
        Me.ToolMGMaske = New System.Windows.Forms.ToolStripButton()
        Me.ToolMGSep3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolMGNamSuch = New System.Windows.Forms.ToolStripButton()
        Me.ToolMGQuery = New System.Windows.Forms.ToolStripButton()
        Me.ToolMGSep4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolMGSepa = New System.Windows.Forms.ToolStripButton()
        Me.ToolSTSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolSTLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolSTSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolSTInfo = New System.Windows.Forms.ToolStripButton()
        Me.ToolSTInfo2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolSDSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolSDLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolSDSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolSDDatenfelder = New System.Windows.Forms.ToolStripButton()
        Me.ToolSDFeldberechnung = New System.Windows.Forms.ToolStripButton()
        Me.ToolAGSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolAGLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolAGSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolAGKennzahlen = New System.Windows.Forms.ToolStripButton()
        Me.ToolAGErforschen = New System.Windows.Forms.ToolStripButton()
        Me.ToolAGSEPADruck = New System.Windows.Forms.ToolStripButton()
        Me.ToolHESep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolHELabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolHESep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolHEHilfe = New System.Windows.Forms.ToolStripButton()
        Me.ToolFESep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolFELabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolFESep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolFEUnter = New System.Windows.Forms.ToolStripButton()
        Me.ToolFENeben = New System.Windows.Forms.ToolStripButton()
        Me.ToolFEFree = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolArrange = New System.Windows.Forms.ToolStripButton()
        Me.ToolDASaveAs = New System.Windows.Forms.ToolStripButton()
        Me.ToolDAExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolMGLogbuch = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolSTInfo3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolKBInfo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolAGCompact = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolAGEinstellungen = New System.Windows.Forms.ToolStripButton()
        Me.ToolHESystem = New System.Windows.Forms.ToolStripButton()
        Me.ToolFEHinter = New System.Windows.Forms.ToolStripButton()
        Me.ToolKBMonate = New System.Windows.Forms.ToolStripButton()
        Me.OpenFileDialog_MDB_ACCDB = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog_MDB = New System.Windows.Forms.OpenFileDialog()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.StatusZeile = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusDatenbank = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusRO = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusMCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusRefDate = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusKB = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel9 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusSichDate = New System.Windows.Forms.ToolStripStatusLabel()
        Me.laRegi = New System.Windows.Forms.Label()
        KBQueryMenu = New System.Windows.Forms.ToolStripMenuItem()
        Dim ToolAGTaschenrechner As System.Windows.Forms.ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.Menue.SuspendLayout()
        Me.Tools.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusZeile.SuspendLayout()
        Me.SuspendLayout()
        '
        'KBQueryMenu
        '
        KBQueryMenu.Image = CType(resources.GetObject("KBQueryMenu.Image"), System.Drawing.Image)
        KBQueryMenu.ImageTransparentColor = System.Drawing.Color.Silver
        KBQueryMenu.Name = "KBQueryMenu"
        KBQueryMenu.ShortcutKeys = System.Windows.Forms.Keys.F4
        KBQueryMenu.Size = New System.Drawing.Size(288, 26)
        KBQueryMenu.Text = "Buchungen auswählen"
        '
        'ToolAGTaschenrechner
        '
        ToolAGTaschenrechner.AutoSize = False
        ToolAGTaschenrechner.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        ToolAGTaschenrechner.Image = CType(resources.GetObject("ToolAGTaschenrechner.Image"), System.Drawing.Image)
        ToolAGTaschenrechner.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        ToolAGTaschenrechner.ImageTransparentColor = System.Drawing.Color.Silver
        ToolAGTaschenrechner.Name = "ToolAGTaschenrechner"
        ToolAGTaschenrechner.Size = New System.Drawing.Size(29, 29)
        ToolAGTaschenrechner.Text = "ToolStripButton18"
        ToolAGTaschenrechner.ToolTipText = "Taschenrechner anzeigen"
        '
        'Menue
        '
        Me.Menue.BackColor = System.Drawing.SystemColors.Control
        Me.Menue.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Menue.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.Menue.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateiMenu, Me.KassenbuchMenu, Me.GruppenMenu, Me.MitgliederMenu, Me.AllgemeinMenu, Me.StatistikMenu, Me.ZählerMenu, Me.StammdatenMenu, Me.DonateMenu, Me.HilfeMenu, Me.FensterMenu, Me.ExterneTabellenMenu, Me.SonderfunktionenMenu})
        Me.Menue.Location = New System.Drawing.Point(0, 0)
        Me.Menue.MdiWindowListItem = Me.FensterMenu
        Me.Menue.Name = "Menue"
        Me.Menue.Size = New System.Drawing.Size(1945, 28)
        Me.Menue.TabIndex = 14
        Me.Menue.Text = "MenuStrip1"
        '
        'DateiMenu
        '
        Me.DateiMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator21, Me.FileOpenMenu, Me.FileCloseMenu, Me.ToolStripMenuItem1, Me.FileNewMenu, Me.FileCopyMenu, Me.FileDeleteMenu, Me.ToolStripMenuItem3, Me.ImportMenu, Me.GaudeamMenu, Me.ExportMenu, Me.ToolStripMenuItem4, Me.DruckerMenu, Me.DruckLMenu, Me.DruckKMenu, Me.MailSendenMenu, Me.ToolStripMenuItem5, Me.ProgEndMenu, Me.ToolStripMenuItem6})
        Me.DateiMenu.Name = "DateiMenu"
        Me.DateiMenu.Size = New System.Drawing.Size(48, 24)
        Me.DateiMenu.Text = "Datei"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(356, 6)
        '
        'FileOpenMenu
        '
        Me.FileOpenMenu.Image = CType(resources.GetObject("FileOpenMenu.Image"), System.Drawing.Image)
        Me.FileOpenMenu.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.FileOpenMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.FileOpenMenu.Name = "FileOpenMenu"
        Me.FileOpenMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.FileOpenMenu.Size = New System.Drawing.Size(359, 26)
        Me.FileOpenMenu.Text = "Datenbank öffnen"
        '
        'FileCloseMenu
        '
        Me.FileCloseMenu.Image = CType(resources.GetObject("FileCloseMenu.Image"), System.Drawing.Image)
        Me.FileCloseMenu.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.FileCloseMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.FileCloseMenu.Name = "FileCloseMenu"
        Me.FileCloseMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.FileCloseMenu.Size = New System.Drawing.Size(359, 26)
        Me.FileCloseMenu.Text = "Datenbank schließen"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(356, 6)
        '
        'FileNewMenu
        '
        Me.FileNewMenu.Image = CType(resources.GetObject("FileNewMenu.Image"), System.Drawing.Image)
        Me.FileNewMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.FileNewMenu.Name = "FileNewMenu"
        Me.FileNewMenu.Size = New System.Drawing.Size(359, 26)
        Me.FileNewMenu.Text = "Datenbank neu anlegen"
        '
        'FileCopyMenu
        '
        Me.FileCopyMenu.Image = CType(resources.GetObject("FileCopyMenu.Image"), System.Drawing.Image)
        Me.FileCopyMenu.Name = "FileCopyMenu"
        Me.FileCopyMenu.Size = New System.Drawing.Size(359, 26)
        Me.FileCopyMenu.Text = "Datenbank kopieren"
        '
        'FileDeleteMenu
        '
        Me.FileDeleteMenu.Image = CType(resources.GetObject("FileDeleteMenu.Image"), System.Drawing.Image)
        Me.FileDeleteMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.FileDeleteMenu.Name = "FileDeleteMenu"
        Me.FileDeleteMenu.Size = New System.Drawing.Size(359, 26)
        Me.FileDeleteMenu.Text = "Datenbank löschen"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(356, 6)
        '
        'ImportMenu
        '
        Me.ImportMenu.Image = CType(resources.GetObject("ImportMenu.Image"), System.Drawing.Image)
        Me.ImportMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ImportMenu.Name = "ImportMenu"
        Me.ImportMenu.Size = New System.Drawing.Size(359, 26)
        Me.ImportMenu.Text = "Daten importieren"
        '
        'GaudeamMenu
        '
        Me.GaudeamMenu.Image = CType(resources.GetObject("GaudeamMenu.Image"), System.Drawing.Image)
        Me.GaudeamMenu.Name = "GaudeamMenu"
        Me.GaudeamMenu.Size = New System.Drawing.Size(359, 26)
        Me.GaudeamMenu.Text = "Exceldatei von GAUDEAM importieren"
        Me.GaudeamMenu.Visible = False
        '
        'ExportMenu
        '
        Me.ExportMenu.Image = CType(resources.GetObject("ExportMenu.Image"), System.Drawing.Image)
        Me.ExportMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ExportMenu.Name = "ExportMenu"
        Me.ExportMenu.Size = New System.Drawing.Size(359, 26)
        Me.ExportMenu.Text = "Daten exportieren"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(356, 6)
        '
        'DruckerMenu
        '
        Me.DruckerMenu.Image = CType(resources.GetObject("DruckerMenu.Image"), System.Drawing.Image)
        Me.DruckerMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.DruckerMenu.Name = "DruckerMenu"
        Me.DruckerMenu.Size = New System.Drawing.Size(359, 26)
        Me.DruckerMenu.Text = "Standarddrucker festlegen"
        '
        'DruckLMenu
        '
        Me.DruckLMenu.Image = CType(resources.GetObject("DruckLMenu.Image"), System.Drawing.Image)
        Me.DruckLMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.DruckLMenu.Name = "DruckLMenu"
        Me.DruckLMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.DruckLMenu.Size = New System.Drawing.Size(359, 26)
        Me.DruckLMenu.Text = "Drucken (eigene Liste)"
        '
        'DruckKMenu
        '
        Me.DruckKMenu.Image = CType(resources.GetObject("DruckKMenu.Image"), System.Drawing.Image)
        Me.DruckKMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.DruckKMenu.Name = "DruckKMenu"
        Me.DruckKMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.DruckKMenu.Size = New System.Drawing.Size(359, 26)
        Me.DruckKMenu.Text = "Drucken (Kassenbuch, Konten, Positionen) "
        '
        'MailSendenMenu
        '
        Me.MailSendenMenu.Image = CType(resources.GetObject("MailSendenMenu.Image"), System.Drawing.Image)
        Me.MailSendenMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.MailSendenMenu.Name = "MailSendenMenu"
        Me.MailSendenMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.MailSendenMenu.Size = New System.Drawing.Size(359, 26)
        Me.MailSendenMenu.Text = "E-Mails versenden"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(356, 6)
        '
        'ProgEndMenu
        '
        Me.ProgEndMenu.Image = CType(resources.GetObject("ProgEndMenu.Image"), System.Drawing.Image)
        Me.ProgEndMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ProgEndMenu.Name = "ProgEndMenu"
        Me.ProgEndMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.[End]), System.Windows.Forms.Keys)
        Me.ProgEndMenu.Size = New System.Drawing.Size(359, 26)
        Me.ProgEndMenu.Text = "Programm beenden"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(356, 6)
        '
        'KassenbuchMenu
        '
        Me.KassenbuchMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator22, Me.KBTabelleMenu, Me.KBMaskeMenu, KBQueryMenu, Me.ToolStripMenuItem7, Me.KontenMenu, Me.PositionenMenu, Me.JahresübersichtMenu, Me.ToolStripMenuItem8, Me.KBücherMenu, Me.ToolStripMenuItem9, Me.KBAbschlussMenu, Me.ToolStripMenuItem10, Me.SpendenMenu, Me.ToolStripSeparator6, Me.KBAnlagenMenu})
        Me.KassenbuchMenu.Name = "KassenbuchMenu"
        Me.KassenbuchMenu.Size = New System.Drawing.Size(89, 24)
        Me.KassenbuchMenu.Text = "Kassenbuch"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(285, 6)
        '
        'KBTabelleMenu
        '
        Me.KBTabelleMenu.Image = CType(resources.GetObject("KBTabelleMenu.Image"), System.Drawing.Image)
        Me.KBTabelleMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.KBTabelleMenu.Name = "KBTabelleMenu"
        Me.KBTabelleMenu.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.KBTabelleMenu.Size = New System.Drawing.Size(288, 26)
        Me.KBTabelleMenu.Text = "Kassenbuch anzeigen"
        '
        'KBMaskeMenu
        '
        Me.KBMaskeMenu.Image = CType(resources.GetObject("KBMaskeMenu.Image"), System.Drawing.Image)
        Me.KBMaskeMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.KBMaskeMenu.Name = "KBMaskeMenu"
        Me.KBMaskeMenu.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.KBMaskeMenu.Size = New System.Drawing.Size(288, 26)
        Me.KBMaskeMenu.Text = "buchen"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(285, 6)
        '
        'KontenMenu
        '
        Me.KontenMenu.Image = CType(resources.GetObject("KontenMenu.Image"), System.Drawing.Image)
        Me.KontenMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.KontenMenu.Name = "KontenMenu"
        Me.KontenMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.KontenMenu.Size = New System.Drawing.Size(288, 26)
        Me.KontenMenu.Text = "Kontostände anzeigen"
        '
        'PositionenMenu
        '
        Me.PositionenMenu.Image = CType(resources.GetObject("PositionenMenu.Image"), System.Drawing.Image)
        Me.PositionenMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.PositionenMenu.Name = "PositionenMenu"
        Me.PositionenMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.PositionenMenu.Size = New System.Drawing.Size(288, 26)
        Me.PositionenMenu.Text = "Haushaltspositionen anzeigen"
        '
        'JahresübersichtMenu
        '
        Me.JahresübersichtMenu.Image = CType(resources.GetObject("JahresübersichtMenu.Image"), System.Drawing.Image)
        Me.JahresübersichtMenu.Name = "JahresübersichtMenu"
        Me.JahresübersichtMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.JahresübersichtMenu.Size = New System.Drawing.Size(288, 26)
        Me.JahresübersichtMenu.Text = "Jahresübersicht anzeigen"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(285, 6)
        '
        'KBücherMenu
        '
        Me.KBücherMenu.Image = CType(resources.GetObject("KBücherMenu.Image"), System.Drawing.Image)
        Me.KBücherMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.KBücherMenu.Name = "KBücherMenu"
        Me.KBücherMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.J), System.Windows.Forms.Keys)
        Me.KBücherMenu.Size = New System.Drawing.Size(288, 26)
        Me.KBücherMenu.Text = "Kassenbuch auswählen"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(285, 6)
        '
        'KBAbschlussMenu
        '
        Me.KBAbschlussMenu.Name = "KBAbschlussMenu"
        Me.KBAbschlussMenu.Size = New System.Drawing.Size(288, 26)
        Me.KBAbschlussMenu.Text = "Kassenabschluss vornehmen"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(285, 6)
        '
        'SpendenMenu
        '
        Me.SpendenMenu.Name = "SpendenMenu"
        Me.SpendenMenu.Size = New System.Drawing.Size(288, 26)
        Me.SpendenMenu.Text = "Zuwendungsbestätigungen"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(285, 6)
        '
        'KBAnlagenMenu
        '
        Me.KBAnlagenMenu.Image = CType(resources.GetObject("KBAnlagenMenu.Image"), System.Drawing.Image)
        Me.KBAnlagenMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.KBAnlagenMenu.Name = "KBAnlagenMenu"
        Me.KBAnlagenMenu.Size = New System.Drawing.Size(288, 26)
        Me.KBAnlagenMenu.Text = "Anlagen verwalten"
        '
        'GruppenMenu
        '
        Me.GruppenMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator7, Me.GRTabelleMenu, Me.GRMaskeMenu, Me.ToolStripSeparator8, Me.GRNamSuchMenu, Me.GRQueryMenu, Me.ToolStripSeparator11, Me.GRSerienbriefMenu, Me.ToolStripSeparator10, Me.GRKTOminBTGMenu, Me.ToolStripSeparator1, Me.GRAustauschMenu, Me.ToolStripSeparator9, Me.GRLogbuchMenu, Me.GRNotizenMenu})
        Me.GruppenMenu.Name = "GruppenMenu"
        Me.GruppenMenu.Size = New System.Drawing.Size(67, 24)
        Me.GruppenMenu.Text = "Gruppen"
        Me.GruppenMenu.Visible = False
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(265, 6)
        '
        'GRTabelleMenu
        '
        Me.GRTabelleMenu.Image = CType(resources.GetObject("GRTabelleMenu.Image"), System.Drawing.Image)
        Me.GRTabelleMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.GRTabelleMenu.Name = "GRTabelleMenu"
        Me.GRTabelleMenu.Size = New System.Drawing.Size(268, 26)
        Me.GRTabelleMenu.Text = "Gruppentabelle"
        '
        'GRMaskeMenu
        '
        Me.GRMaskeMenu.Image = CType(resources.GetObject("GRMaskeMenu.Image"), System.Drawing.Image)
        Me.GRMaskeMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.GRMaskeMenu.Name = "GRMaskeMenu"
        Me.GRMaskeMenu.Size = New System.Drawing.Size(268, 26)
        Me.GRMaskeMenu.Text = "Eingabemaske"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(265, 6)
        '
        'GRNamSuchMenu
        '
        Me.GRNamSuchMenu.Image = CType(resources.GetObject("GRNamSuchMenu.Image"), System.Drawing.Image)
        Me.GRNamSuchMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.GRNamSuchMenu.Name = "GRNamSuchMenu"
        Me.GRNamSuchMenu.Size = New System.Drawing.Size(268, 26)
        Me.GRNamSuchMenu.Text = "Nach Gruppen suchen"
        '
        'GRQueryMenu
        '
        Me.GRQueryMenu.Image = CType(resources.GetObject("GRQueryMenu.Image"), System.Drawing.Image)
        Me.GRQueryMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.GRQueryMenu.Name = "GRQueryMenu"
        Me.GRQueryMenu.Size = New System.Drawing.Size(268, 26)
        Me.GRQueryMenu.Text = "Gruppen auswählen"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(265, 6)
        '
        'GRSerienbriefMenu
        '
        Me.GRSerienbriefMenu.Image = CType(resources.GetObject("GRSerienbriefMenu.Image"), System.Drawing.Image)
        Me.GRSerienbriefMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.GRSerienbriefMenu.Name = "GRSerienbriefMenu"
        Me.GRSerienbriefMenu.Size = New System.Drawing.Size(268, 26)
        Me.GRSerienbriefMenu.Text = "Allgemeiner Serienbrief"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(265, 6)
        '
        'GRKTOminBTGMenu
        '
        Me.GRKTOminBTGMenu.Image = CType(resources.GetObject("GRKTOminBTGMenu.Image"), System.Drawing.Image)
        Me.GRKTOminBTGMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.GRKTOminBTGMenu.Name = "GRKTOminBTGMenu"
        Me.GRKTOminBTGMenu.Size = New System.Drawing.Size(268, 26)
        Me.GRKTOminBTGMenu.Text = "Konten(KTO) minus Beiträge(BTG)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(265, 6)
        '
        'GRAustauschMenu
        '
        Me.GRAustauschMenu.Image = CType(resources.GetObject("GRAustauschMenu.Image"), System.Drawing.Image)
        Me.GRAustauschMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.GRAustauschMenu.Name = "GRAustauschMenu"
        Me.GRAustauschMenu.Size = New System.Drawing.Size(268, 26)
        Me.GRAustauschMenu.Text = "Datenaustausch"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(265, 6)
        '
        'GRLogbuchMenu
        '
        Me.GRLogbuchMenu.Image = CType(resources.GetObject("GRLogbuchMenu.Image"), System.Drawing.Image)
        Me.GRLogbuchMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.GRLogbuchMenu.Name = "GRLogbuchMenu"
        Me.GRLogbuchMenu.Size = New System.Drawing.Size(268, 26)
        Me.GRLogbuchMenu.Text = "Logbuch verwalten"
        '
        'GRNotizenMenu
        '
        Me.GRNotizenMenu.Image = CType(resources.GetObject("GRNotizenMenu.Image"), System.Drawing.Image)
        Me.GRNotizenMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.GRNotizenMenu.Name = "GRNotizenMenu"
        Me.GRNotizenMenu.Size = New System.Drawing.Size(268, 26)
        Me.GRNotizenMenu.Text = "Notizen verwalten"
        '
        'MitgliederMenu
        '
        Me.MitgliederMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator23, Me.DBTabelleMenu, Me.DBMaskeMenu, Me.ToolStripMenuItem12, Me.DBNamSuchMenu, Me.DBQueryMenu, Me.ToolStripMenuItem13, Me.SEPALastschriftMenu, Me.BeitragseinzügeMenu, Me.ToolStripSeparator32, Me.DetailRechnungenMenu, Me.SerienbriefMenu, Me.ToolStripMenuItem14, Me.KTOminBTGMenu, Me.ToolStripMenuItem15, Me.DBCompareMenu, Me.ToolStripSeparator20, Me.LogbuchMenu, Me.NotizenMenu, Me.DBAnlagenMenu})
        Me.MitgliederMenu.Name = "MitgliederMenu"
        Me.MitgliederMenu.Size = New System.Drawing.Size(72, 24)
        Me.MitgliederMenu.Text = "Mitglieder"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(265, 6)
        '
        'DBTabelleMenu
        '
        Me.DBTabelleMenu.Image = CType(resources.GetObject("DBTabelleMenu.Image"), System.Drawing.Image)
        Me.DBTabelleMenu.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DBTabelleMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.DBTabelleMenu.Name = "DBTabelleMenu"
        Me.DBTabelleMenu.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.DBTabelleMenu.Size = New System.Drawing.Size(268, 26)
        Me.DBTabelleMenu.Text = "Mitgliedertabelle"
        '
        'DBMaskeMenu
        '
        Me.DBMaskeMenu.Image = CType(resources.GetObject("DBMaskeMenu.Image"), System.Drawing.Image)
        Me.DBMaskeMenu.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DBMaskeMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.DBMaskeMenu.Name = "DBMaskeMenu"
        Me.DBMaskeMenu.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.DBMaskeMenu.Size = New System.Drawing.Size(268, 26)
        Me.DBMaskeMenu.Text = "Eingabemaske"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(265, 6)
        '
        'DBNamSuchMenu
        '
        Me.DBNamSuchMenu.Image = CType(resources.GetObject("DBNamSuchMenu.Image"), System.Drawing.Image)
        Me.DBNamSuchMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.DBNamSuchMenu.Name = "DBNamSuchMenu"
        Me.DBNamSuchMenu.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.DBNamSuchMenu.Size = New System.Drawing.Size(268, 26)
        Me.DBNamSuchMenu.Text = "Nach Namen suchen"
        '
        'DBQueryMenu
        '
        Me.DBQueryMenu.Image = CType(resources.GetObject("DBQueryMenu.Image"), System.Drawing.Image)
        Me.DBQueryMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.DBQueryMenu.Name = "DBQueryMenu"
        Me.DBQueryMenu.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.DBQueryMenu.Size = New System.Drawing.Size(268, 26)
        Me.DBQueryMenu.Text = "Mitglieder auswählen"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(265, 6)
        '
        'SEPALastschriftMenu
        '
        Me.SEPALastschriftMenu.Image = CType(resources.GetObject("SEPALastschriftMenu.Image"), System.Drawing.Image)
        Me.SEPALastschriftMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.SEPALastschriftMenu.Name = "SEPALastschriftMenu"
        Me.SEPALastschriftMenu.Size = New System.Drawing.Size(268, 26)
        Me.SEPALastschriftMenu.Text = "Beiträge einziehen (SEPA)"
        '
        'BeitragseinzügeMenu
        '
        Me.BeitragseinzügeMenu.Name = "BeitragseinzügeMenu"
        Me.BeitragseinzügeMenu.Size = New System.Drawing.Size(268, 26)
        Me.BeitragseinzügeMenu.Text = "Beitragseinzüge verwalten"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(265, 6)
        '
        'DetailRechnungenMenu
        '
        Me.DetailRechnungenMenu.Name = "DetailRechnungenMenu"
        Me.DetailRechnungenMenu.Size = New System.Drawing.Size(268, 26)
        Me.DetailRechnungenMenu.Text = "Detaillierte Rechnungen"
        '
        'SerienbriefMenu
        '
        Me.SerienbriefMenu.Image = CType(resources.GetObject("SerienbriefMenu.Image"), System.Drawing.Image)
        Me.SerienbriefMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.SerienbriefMenu.Name = "SerienbriefMenu"
        Me.SerienbriefMenu.Size = New System.Drawing.Size(268, 26)
        Me.SerienbriefMenu.Text = "Allgemeiner Serienbrief"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(265, 6)
        '
        'KTOminBTGMenu
        '
        Me.KTOminBTGMenu.Image = CType(resources.GetObject("KTOminBTGMenu.Image"), System.Drawing.Image)
        Me.KTOminBTGMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.KTOminBTGMenu.Name = "KTOminBTGMenu"
        Me.KTOminBTGMenu.Size = New System.Drawing.Size(268, 26)
        Me.KTOminBTGMenu.Text = "Konten(KTO) minus Beiträge(BTG)"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(265, 6)
        '
        'DBCompareMenu
        '
        Me.DBCompareMenu.Name = "DBCompareMenu"
        Me.DBCompareMenu.Size = New System.Drawing.Size(268, 26)
        Me.DBCompareMenu.Text = "Datenbanken vergleichen"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(265, 6)
        '
        'LogbuchMenu
        '
        Me.LogbuchMenu.Image = CType(resources.GetObject("LogbuchMenu.Image"), System.Drawing.Image)
        Me.LogbuchMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.LogbuchMenu.Name = "LogbuchMenu"
        Me.LogbuchMenu.Size = New System.Drawing.Size(268, 26)
        Me.LogbuchMenu.Text = "Logbuch verwalten"
        '
        'NotizenMenu
        '
        Me.NotizenMenu.Image = CType(resources.GetObject("NotizenMenu.Image"), System.Drawing.Image)
        Me.NotizenMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.NotizenMenu.Name = "NotizenMenu"
        Me.NotizenMenu.Size = New System.Drawing.Size(268, 26)
        Me.NotizenMenu.Text = "Notizen verwalten"
        '
        'DBAnlagenMenu
        '
        Me.DBAnlagenMenu.Image = CType(resources.GetObject("DBAnlagenMenu.Image"), System.Drawing.Image)
        Me.DBAnlagenMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.DBAnlagenMenu.Name = "DBAnlagenMenu"
        Me.DBAnlagenMenu.Size = New System.Drawing.Size(268, 26)
        Me.DBAnlagenMenu.Text = "Anlagen verwalten"
        '
        'AllgemeinMenu
        '
        Me.AllgemeinMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator26, Me.DTAUSDruckMenu, Me.SEPAEditMenu, Me.SEPADruckMenu, Me.ToolStripMenuItem20, Me.KennzahlenMenu, Me.ToolStripMenuItem21, Me.ErforschenMenu, Me.CompactMenu, Me.DBROMenu, Me.ToolStripMenuItem22, Me.TaschenrechnerMenu, Me.ZeichentabellenMenu, Me.ToolStripMenuItem24, Me.SymboleResetMenu, Me.EinstellungenMenu})
        Me.AllgemeinMenu.Name = "AllgemeinMenu"
        Me.AllgemeinMenu.Size = New System.Drawing.Size(74, 24)
        Me.AllgemeinMenu.Text = "Allgemein"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(279, 6)
        '
        'DTAUSDruckMenu
        '
        Me.DTAUSDruckMenu.Image = CType(resources.GetObject("DTAUSDruckMenu.Image"), System.Drawing.Image)
        Me.DTAUSDruckMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.DTAUSDruckMenu.Name = "DTAUSDruckMenu"
        Me.DTAUSDruckMenu.Size = New System.Drawing.Size(282, 26)
        Me.DTAUSDruckMenu.Text = "Datei DTAUS drucken"
        '
        'SEPAEditMenu
        '
        Me.SEPAEditMenu.Image = CType(resources.GetObject("SEPAEditMenu.Image"), System.Drawing.Image)
        Me.SEPAEditMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.SEPAEditMenu.Name = "SEPAEditMenu"
        Me.SEPAEditMenu.Size = New System.Drawing.Size(282, 26)
        Me.SEPAEditMenu.Text = "SEPA Lastschriftdatei bearbeiten"
        '
        'SEPADruckMenu
        '
        Me.SEPADruckMenu.Image = CType(resources.GetObject("SEPADruckMenu.Image"), System.Drawing.Image)
        Me.SEPADruckMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.SEPADruckMenu.Name = "SEPADruckMenu"
        Me.SEPADruckMenu.Size = New System.Drawing.Size(282, 26)
        Me.SEPADruckMenu.Text = "SEPA Lastschriftdatei drucken"
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.ToolStripMenuItem20.Size = New System.Drawing.Size(279, 6)
        '
        'KennzahlenMenu
        '
        Me.KennzahlenMenu.Image = CType(resources.GetObject("KennzahlenMenu.Image"), System.Drawing.Image)
        Me.KennzahlenMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.KennzahlenMenu.Name = "KennzahlenMenu"
        Me.KennzahlenMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.KennzahlenMenu.Size = New System.Drawing.Size(282, 26)
        Me.KennzahlenMenu.Text = "BLZ, BIC,  PLZ, ONKZ, Länder"
        '
        'ToolStripMenuItem21
        '
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Size = New System.Drawing.Size(279, 6)
        '
        'ErforschenMenu
        '
        Me.ErforschenMenu.Image = CType(resources.GetObject("ErforschenMenu.Image"), System.Drawing.Image)
        Me.ErforschenMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ErforschenMenu.Name = "ErforschenMenu"
        Me.ErforschenMenu.Size = New System.Drawing.Size(282, 26)
        Me.ErforschenMenu.Text = "Datenbank erforschen"
        '
        'CompactMenu
        '
        Me.CompactMenu.Image = CType(resources.GetObject("CompactMenu.Image"), System.Drawing.Image)
        Me.CompactMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.CompactMenu.Name = "CompactMenu"
        Me.CompactMenu.Size = New System.Drawing.Size(282, 26)
        Me.CompactMenu.Text = "Datenbank reparieren/komprimieren"
        '
        'DBROMenu
        '
        Me.DBROMenu.Name = "DBROMenu"
        Me.DBROMenu.Size = New System.Drawing.Size(282, 26)
        Me.DBROMenu.Text = "Schreibschutz ein- / ausschalten"
        '
        'ToolStripMenuItem22
        '
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        Me.ToolStripMenuItem22.Size = New System.Drawing.Size(279, 6)
        '
        'TaschenrechnerMenu
        '
        Me.TaschenrechnerMenu.Image = CType(resources.GetObject("TaschenrechnerMenu.Image"), System.Drawing.Image)
        Me.TaschenrechnerMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.TaschenrechnerMenu.Name = "TaschenrechnerMenu"
        Me.TaschenrechnerMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.TaschenrechnerMenu.Size = New System.Drawing.Size(282, 26)
        Me.TaschenrechnerMenu.Text = "Taschenrechner anzeigen"
        '
        'ZeichentabellenMenu
        '
        Me.ZeichentabellenMenu.Image = CType(resources.GetObject("ZeichentabellenMenu.Image"), System.Drawing.Image)
        Me.ZeichentabellenMenu.Name = "ZeichentabellenMenu"
        Me.ZeichentabellenMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.ZeichentabellenMenu.Size = New System.Drawing.Size(282, 26)
        Me.ZeichentabellenMenu.Text = "Zeichentabelle anzeigen"
        '
        'ToolStripMenuItem24
        '
        Me.ToolStripMenuItem24.Name = "ToolStripMenuItem24"
        Me.ToolStripMenuItem24.Size = New System.Drawing.Size(279, 6)
        '
        'SymboleResetMenu
        '
        Me.SymboleResetMenu.Image = CType(resources.GetObject("SymboleResetMenu.Image"), System.Drawing.Image)
        Me.SymboleResetMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.SymboleResetMenu.Name = "SymboleResetMenu"
        Me.SymboleResetMenu.Size = New System.Drawing.Size(282, 26)
        Me.SymboleResetMenu.Text = "Symbolleiste zurücksetzen"
        '
        'EinstellungenMenu
        '
        Me.EinstellungenMenu.Image = CType(resources.GetObject("EinstellungenMenu.Image"), System.Drawing.Image)
        Me.EinstellungenMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.EinstellungenMenu.Name = "EinstellungenMenu"
        Me.EinstellungenMenu.Size = New System.Drawing.Size(282, 26)
        Me.EinstellungenMenu.Text = "Einstellungen"
        '
        'StatistikMenu
        '
        Me.StatistikMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator34, Me.Statistik1Menu, Me.Statistik2Menu, Me.Statistik3Menu, Me.ToolStripSeparator33, Me.Statistik4Menu})
        Me.StatistikMenu.Name = "StatistikMenu"
        Me.StatistikMenu.Size = New System.Drawing.Size(76, 24)
        Me.StatistikMenu.Text = "Statistiken"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(214, 6)
        '
        'Statistik1Menu
        '
        Me.Statistik1Menu.Image = CType(resources.GetObject("Statistik1Menu.Image"), System.Drawing.Image)
        Me.Statistik1Menu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.Statistik1Menu.Name = "Statistik1Menu"
        Me.Statistik1Menu.Size = New System.Drawing.Size(217, 26)
        Me.Statistik1Menu.Text = "Mitglieder Allgemein"
        '
        'Statistik2Menu
        '
        Me.Statistik2Menu.Image = CType(resources.GetObject("Statistik2Menu.Image"), System.Drawing.Image)
        Me.Statistik2Menu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.Statistik2Menu.Name = "Statistik2Menu"
        Me.Statistik2Menu.Size = New System.Drawing.Size(217, 26)
        Me.Statistik2Menu.Text = "Mitglieder Beitragskonten"
        '
        'Statistik3Menu
        '
        Me.Statistik3Menu.Image = CType(resources.GetObject("Statistik3Menu.Image"), System.Drawing.Image)
        Me.Statistik3Menu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.Statistik3Menu.Name = "Statistik3Menu"
        Me.Statistik3Menu.Size = New System.Drawing.Size(217, 26)
        Me.Statistik3Menu.Text = "Mitglieder Kreuztabelle"
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(214, 6)
        '
        'Statistik4Menu
        '
        Me.Statistik4Menu.Image = CType(resources.GetObject("Statistik4Menu.Image"), System.Drawing.Image)
        Me.Statistik4Menu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.Statistik4Menu.Name = "Statistik4Menu"
        Me.Statistik4Menu.Size = New System.Drawing.Size(217, 26)
        Me.Statistik4Menu.Text = "Beiträge >> Mitglieder"
        '
        'ZählerMenu
        '
        Me.ZählerMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator24, Me.ZählerTarifMenu, Me.ObjekteVerwaltenMenu, Me.ToolStripMenuItem29, Me.ZählerständeErfassenMenu, Me.ZählerständeAbrechnenMenu, Me.ToolStripSeparator30, Me.LetzteAbrechnungMenu})
        Me.ZählerMenu.Name = "ZählerMenu"
        Me.ZählerMenu.Size = New System.Drawing.Size(92, 24)
        Me.ZählerMenu.Text = "Zählerstände"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(247, 6)
        '
        'ZählerTarifMenu
        '
        Me.ZählerTarifMenu.Name = "ZählerTarifMenu"
        Me.ZählerTarifMenu.Size = New System.Drawing.Size(250, 22)
        Me.ZählerTarifMenu.Text = "Zählertypen und Tarife verwalten"
        '
        'ObjekteVerwaltenMenu
        '
        Me.ObjekteVerwaltenMenu.Name = "ObjekteVerwaltenMenu"
        Me.ObjekteVerwaltenMenu.Size = New System.Drawing.Size(250, 22)
        Me.ObjekteVerwaltenMenu.Text = "Zähler verwalten"
        '
        'ToolStripMenuItem29
        '
        Me.ToolStripMenuItem29.Name = "ToolStripMenuItem29"
        Me.ToolStripMenuItem29.Size = New System.Drawing.Size(247, 6)
        '
        'ZählerständeErfassenMenu
        '
        Me.ZählerständeErfassenMenu.Name = "ZählerständeErfassenMenu"
        Me.ZählerständeErfassenMenu.Size = New System.Drawing.Size(250, 22)
        Me.ZählerständeErfassenMenu.Text = "Zählerstände erfassen"
        '
        'ZählerständeAbrechnenMenu
        '
        Me.ZählerständeAbrechnenMenu.Name = "ZählerständeAbrechnenMenu"
        Me.ZählerständeAbrechnenMenu.Size = New System.Drawing.Size(250, 22)
        Me.ZählerständeAbrechnenMenu.Text = "Zählerstände abrechnen"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(247, 6)
        '
        'LetzteAbrechnungMenu
        '
        Me.LetzteAbrechnungMenu.Name = "LetzteAbrechnungMenu"
        Me.LetzteAbrechnungMenu.Size = New System.Drawing.Size(250, 22)
        Me.LetzteAbrechnungMenu.Text = "Gespeicherte Abrechnungen"
        '
        'StammdatenMenu
        '
        Me.StammdatenMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DatenbankartMenu, Me.ToolStripSeparator25, Me.DatenfelderMenu, Me.FunktionenMenu, Me.ToolStripMenuItem17, Me.OrdnerMenu, Me.ToolStripMenuItem18, Me.LandescodeMenu, Me.ToolStripSeparator35, Me.MailVorlagenMenu, Me.ToolStripSeparator19, Me.DatenschutzMenu})
        Me.StammdatenMenu.Name = "StammdatenMenu"
        Me.StammdatenMenu.Size = New System.Drawing.Size(90, 24)
        Me.StammdatenMenu.Text = "Stammdaten"
        '
        'DatenbankartMenu
        '
        Me.DatenbankartMenu.Name = "DatenbankartMenu"
        Me.DatenbankartMenu.Size = New System.Drawing.Size(313, 26)
        Me.DatenbankartMenu.Text = "Art der Datenbank (Mitglieder/Kassenbuch)"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(310, 6)
        '
        'DatenfelderMenu
        '
        Me.DatenfelderMenu.Image = CType(resources.GetObject("DatenfelderMenu.Image"), System.Drawing.Image)
        Me.DatenfelderMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.DatenfelderMenu.Name = "DatenfelderMenu"
        Me.DatenfelderMenu.Size = New System.Drawing.Size(313, 26)
        Me.DatenfelderMenu.Text = "Datenfelder"
        '
        'FunktionenMenu
        '
        Me.FunktionenMenu.Image = CType(resources.GetObject("FunktionenMenu.Image"), System.Drawing.Image)
        Me.FunktionenMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.FunktionenMenu.Name = "FunktionenMenu"
        Me.FunktionenMenu.Size = New System.Drawing.Size(313, 26)
        Me.FunktionenMenu.Text = "Feldberechnungen und Werte"
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Size = New System.Drawing.Size(310, 6)
        '
        'OrdnerMenu
        '
        Me.OrdnerMenu.Name = "OrdnerMenu"
        Me.OrdnerMenu.Size = New System.Drawing.Size(313, 26)
        Me.OrdnerMenu.Text = "Ordner für Bilder, Dokumente und Belege"
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Size = New System.Drawing.Size(310, 6)
        '
        'LandescodeMenu
        '
        Me.LandescodeMenu.Name = "LandescodeMenu"
        Me.LandescodeMenu.Size = New System.Drawing.Size(313, 26)
        Me.LandescodeMenu.Text = "Standardwert für das Land"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(310, 6)
        '
        'MailVorlagenMenu
        '
        Me.MailVorlagenMenu.Name = "MailVorlagenMenu"
        Me.MailVorlagenMenu.Size = New System.Drawing.Size(313, 26)
        Me.MailVorlagenMenu.Text = "Parameter und Vorlagen für E-Mails"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(310, 6)
        '
        'DatenschutzMenu
        '
        Me.DatenschutzMenu.Name = "DatenschutzMenu"
        Me.DatenschutzMenu.Size = New System.Drawing.Size(313, 26)
        Me.DatenschutzMenu.Text = "Datenschutz (Passwort)"
        '
        'DonateMenu
        '
        Me.DonateMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpendenToolStripMenuItem1, Me.ToolStripSeparator12, Me.SpendenToolStripMenuItem2})
        Me.DonateMenu.Image = CType(resources.GetObject("DonateMenu.Image"), System.Drawing.Image)
        Me.DonateMenu.Name = "DonateMenu"
        Me.DonateMenu.Size = New System.Drawing.Size(89, 24)
        Me.DonateMenu.Text = "Spenden"
        '
        'SpendenToolStripMenuItem1
        '
        Me.SpendenToolStripMenuItem1.Image = CType(resources.GetObject("SpendenToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.SpendenToolStripMenuItem1.Name = "SpendenToolStripMenuItem1"
        Me.SpendenToolStripMenuItem1.Size = New System.Drawing.Size(203, 26)
        Me.SpendenToolStripMenuItem1.Text = "Spenden"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(200, 6)
        '
        'SpendenToolStripMenuItem2
        '
        Me.SpendenToolStripMenuItem2.Name = "SpendenToolStripMenuItem2"
        Me.SpendenToolStripMenuItem2.Size = New System.Drawing.Size(203, 26)
        Me.SpendenToolStripMenuItem2.Text = "Programm registrieren"
        '
        'HilfeMenu
        '
        Me.HilfeMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator28, Me.HilfeIndexMenu, Me.SysInfoMenu, Me.ToolStripMenuItem25, Me.ProgInfoMenu, Me.UpdateMenu, Me.ToolStripMenuItem26, Me.TestdatenMenu, Me.ToolStripMenuItem27, Me.AutorMenu, Me.DatenschutzhinweiseMenu})
        Me.HilfeMenu.Name = "HilfeMenu"
        Me.HilfeMenu.Size = New System.Drawing.Size(44, 24)
        Me.HilfeMenu.Text = "Hilfe"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(210, 6)
        '
        'HilfeIndexMenu
        '
        Me.HilfeIndexMenu.Image = CType(resources.GetObject("HilfeIndexMenu.Image"), System.Drawing.Image)
        Me.HilfeIndexMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.HilfeIndexMenu.Name = "HilfeIndexMenu"
        Me.HilfeIndexMenu.Size = New System.Drawing.Size(213, 26)
        Me.HilfeIndexMenu.Text = "Hilfe Index"
        '
        'SysInfoMenu
        '
        Me.SysInfoMenu.Image = CType(resources.GetObject("SysInfoMenu.Image"), System.Drawing.Image)
        Me.SysInfoMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.SysInfoMenu.Name = "SysInfoMenu"
        Me.SysInfoMenu.Size = New System.Drawing.Size(213, 26)
        Me.SysInfoMenu.Text = "Systeminformation"
        '
        'ToolStripMenuItem25
        '
        Me.ToolStripMenuItem25.Name = "ToolStripMenuItem25"
        Me.ToolStripMenuItem25.Size = New System.Drawing.Size(210, 6)
        '
        'ProgInfoMenu
        '
        Me.ProgInfoMenu.Name = "ProgInfoMenu"
        Me.ProgInfoMenu.Size = New System.Drawing.Size(213, 26)
        Me.ProgInfoMenu.Text = "Programminformationen"
        '
        'UpdateMenu
        '
        Me.UpdateMenu.Name = "UpdateMenu"
        Me.UpdateMenu.Size = New System.Drawing.Size(213, 26)
        Me.UpdateMenu.Text = "Prüfen auf Update"
        '
        'ToolStripMenuItem26
        '
        Me.ToolStripMenuItem26.Name = "ToolStripMenuItem26"
        Me.ToolStripMenuItem26.Size = New System.Drawing.Size(210, 6)
        '
        'TestdatenMenu
        '
        Me.TestdatenMenu.Name = "TestdatenMenu"
        Me.TestdatenMenu.Size = New System.Drawing.Size(213, 26)
        Me.TestdatenMenu.Text = "Testdaten erzeugen"
        '
        'ToolStripMenuItem27
        '
        Me.ToolStripMenuItem27.Name = "ToolStripMenuItem27"
        Me.ToolStripMenuItem27.Size = New System.Drawing.Size(210, 6)
        '
        'AutorMenu
        '
        Me.AutorMenu.Name = "AutorMenu"
        Me.AutorMenu.Size = New System.Drawing.Size(213, 26)
        Me.AutorMenu.Text = "Zum Autor"
        '
        'DatenschutzhinweiseMenu
        '
        Me.DatenschutzhinweiseMenu.Image = CType(resources.GetObject("DatenschutzhinweiseMenu.Image"), System.Drawing.Image)
        Me.DatenschutzhinweiseMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.DatenschutzhinweiseMenu.Name = "DatenschutzhinweiseMenu"
        Me.DatenschutzhinweiseMenu.Size = New System.Drawing.Size(213, 26)
        Me.DatenschutzhinweiseMenu.Text = "Datenschutzhinweise"
        '
        'FensterMenu
        '
        Me.FensterMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FensterFreeMenu, Me.ToolStripSeparator29, Me.FensterHorizontalMenu, Me.FensterVerticalMenu, Me.FensterCascadeMenu})
        Me.FensterMenu.Name = "FensterMenu"
        Me.FensterMenu.Size = New System.Drawing.Size(61, 24)
        Me.FensterMenu.Text = "Fenster"
        '
        'FensterFreeMenu
        '
        Me.FensterFreeMenu.Image = CType(resources.GetObject("FensterFreeMenu.Image"), System.Drawing.Image)
        Me.FensterFreeMenu.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.FensterFreeMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.FensterFreeMenu.Name = "FensterFreeMenu"
        Me.FensterFreeMenu.Size = New System.Drawing.Size(207, 26)
        Me.FensterFreeMenu.Text = "Fenster freigeben"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(204, 6)
        '
        'FensterHorizontalMenu
        '
        Me.FensterHorizontalMenu.Image = CType(resources.GetObject("FensterHorizontalMenu.Image"), System.Drawing.Image)
        Me.FensterHorizontalMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.FensterHorizontalMenu.Name = "FensterHorizontalMenu"
        Me.FensterHorizontalMenu.Size = New System.Drawing.Size(207, 26)
        Me.FensterHorizontalMenu.Text = "Fenster untereinander"
        '
        'FensterVerticalMenu
        '
        Me.FensterVerticalMenu.Image = CType(resources.GetObject("FensterVerticalMenu.Image"), System.Drawing.Image)
        Me.FensterVerticalMenu.Name = "FensterVerticalMenu"
        Me.FensterVerticalMenu.Size = New System.Drawing.Size(207, 26)
        Me.FensterVerticalMenu.Text = "Fenster nebeneinander"
        '
        'FensterCascadeMenu
        '
        Me.FensterCascadeMenu.Image = CType(resources.GetObject("FensterCascadeMenu.Image"), System.Drawing.Image)
        Me.FensterCascadeMenu.ImageTransparentColor = System.Drawing.Color.Silver
        Me.FensterCascadeMenu.Name = "FensterCascadeMenu"
        Me.FensterCascadeMenu.Size = New System.Drawing.Size(207, 26)
        Me.FensterCascadeMenu.Text = "Fenster hintereinander"
        '
        'ExterneTabellenMenu
        '
        Me.ExterneTabellenMenu.Name = "ExterneTabellenMenu"
        Me.ExterneTabellenMenu.Size = New System.Drawing.Size(110, 24)
        Me.ExterneTabellenMenu.Text = "Externe Tabellen"
        '
        'SonderfunktionenMenu
        '
        Me.SonderfunktionenMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator41, Me.SonderfunktionenMenuItem1, Me.ToolStripSeparator15, Me.SonderfunktionenMenuItem2, Me.SonderfunktionenMenuItem3, Me.ToolStripSeparator42, Me.Mitglieder_Datum_Plus5, Me.Buchungsjahr_Plus1, Me.Zählerständejahr_Plus1, Me.ToolStripSeparator44, Me.SonderFkt_NeueMitgl, Me.SonderFkt_AnzahlMitglieder, Me.SonderFkt_Beitragswesen, Me.SonderFkt_Feldinhalte, Me.SonderFkt_IBANS, Me.SonderFkt_EMail, Me.ToolStripSeparator3, Me.SonderfunktionenMenuItem8, Me.ToolStripSeparator4, Me.SonderfunktionenMenuItem10, Me.ToolStripSeparator5, Me.SonderFkt_Bezirke, Me.SonderFkt_Ämter, Me.SonderfunktionenMenuItem12, Me.SonderfunktionenMenuItem17, Me.SonderfunktionenMenuItem18})
        Me.SonderfunktionenMenu.Name = "SonderfunktionenMenu"
        Me.SonderfunktionenMenu.Size = New System.Drawing.Size(116, 24)
        Me.SonderfunktionenMenu.Text = "Sonderfunktionen"
        Me.SonderfunktionenMenu.Visible = False
        '
        'ToolStripSeparator41
        '
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator41.Size = New System.Drawing.Size(381, 6)
        '
        'SonderfunktionenMenuItem1
        '
        Me.SonderfunktionenMenuItem1.Name = "SonderfunktionenMenuItem1"
        Me.SonderfunktionenMenuItem1.Size = New System.Drawing.Size(384, 22)
        Me.SonderfunktionenMenuItem1.Text = "Buchungen in die Mitgliederdaten übernehmen"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(381, 6)
        '
        'SonderfunktionenMenuItem2
        '
        Me.SonderfunktionenMenuItem2.Name = "SonderfunktionenMenuItem2"
        Me.SonderfunktionenMenuItem2.Size = New System.Drawing.Size(384, 22)
        Me.SonderfunktionenMenuItem2.Text = "Testprotokoll starten"
        '
        'SonderfunktionenMenuItem3
        '
        Me.SonderfunktionenMenuItem3.Name = "SonderfunktionenMenuItem3"
        Me.SonderfunktionenMenuItem3.Size = New System.Drawing.Size(384, 22)
        Me.SonderfunktionenMenuItem3.Text = "Protokolldatei schließen"
        '
        'ToolStripSeparator42
        '
        Me.ToolStripSeparator42.Name = "ToolStripSeparator42"
        Me.ToolStripSeparator42.Size = New System.Drawing.Size(381, 6)
        '
        'Mitglieder_Datum_Plus5
        '
        Me.Mitglieder_Datum_Plus5.Name = "Mitglieder_Datum_Plus5"
        Me.Mitglieder_Datum_Plus5.Size = New System.Drawing.Size(384, 22)
        Me.Mitglieder_Datum_Plus5.Text = "Eintritt und Geburtsdatum plus 5 Jahre"
        '
        'Buchungsjahr_Plus1
        '
        Me.Buchungsjahr_Plus1.Name = "Buchungsjahr_Plus1"
        Me.Buchungsjahr_Plus1.Size = New System.Drawing.Size(384, 22)
        Me.Buchungsjahr_Plus1.Text = "Buchungsjahr plus 1"
        '
        'Zählerständejahr_Plus1
        '
        Me.Zählerständejahr_Plus1.Name = "Zählerständejahr_Plus1"
        Me.Zählerständejahr_Plus1.Size = New System.Drawing.Size(384, 22)
        Me.Zählerständejahr_Plus1.Text = "Zählerstände und Abrechnungsjahr plus 1"
        '
        'ToolStripSeparator44
        '
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        Me.ToolStripSeparator44.Size = New System.Drawing.Size(381, 6)
        '
        'SonderFkt_NeueMitgl
        '
        Me.SonderFkt_NeueMitgl.Name = "SonderFkt_NeueMitgl"
        Me.SonderFkt_NeueMitgl.Size = New System.Drawing.Size(384, 22)
        Me.SonderFkt_NeueMitgl.Text = "Neue Mitglieder übernehmen"
        '
        'SonderFkt_AnzahlMitglieder
        '
        Me.SonderFkt_AnzahlMitglieder.Name = "SonderFkt_AnzahlMitglieder"
        Me.SonderFkt_AnzahlMitglieder.Size = New System.Drawing.Size(384, 22)
        Me.SonderFkt_AnzahlMitglieder.Text = "Anzahl der Mitglieder reduzieren"
        '
        'SonderFkt_Beitragswesen
        '
        Me.SonderFkt_Beitragswesen.Name = "SonderFkt_Beitragswesen"
        Me.SonderFkt_Beitragswesen.Size = New System.Drawing.Size(384, 22)
        Me.SonderFkt_Beitragswesen.Text = "Beitragswesen verteilen"
        '
        'SonderFkt_Feldinhalte
        '
        Me.SonderFkt_Feldinhalte.Name = "SonderFkt_Feldinhalte"
        Me.SonderFkt_Feldinhalte.Size = New System.Drawing.Size(384, 22)
        Me.SonderFkt_Feldinhalte.Text = "Feldinhalte verwürfeln"
        '
        'SonderFkt_IBANS
        '
        Me.SonderFkt_IBANS.Name = "SonderFkt_IBANS"
        Me.SonderFkt_IBANS.Size = New System.Drawing.Size(384, 22)
        Me.SonderFkt_IBANS.Text = "IBANS erzeugen"
        '
        'SonderFkt_EMail
        '
        Me.SonderFkt_EMail.Name = "SonderFkt_EMail"
        Me.SonderFkt_EMail.Size = New System.Drawing.Size(384, 22)
        Me.SonderFkt_EMail.Text = "E-Mailadressen aus dem Namen bilden"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(381, 6)
        '
        'SonderfunktionenMenuItem8
        '
        Me.SonderfunktionenMenuItem8.Name = "SonderfunktionenMenuItem8"
        Me.SonderfunktionenMenuItem8.Size = New System.Drawing.Size(384, 22)
        Me.SonderfunktionenMenuItem8.Text = "Server: Feldnamen ändern"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(381, 6)
        '
        'SonderfunktionenMenuItem10
        '
        Me.SonderfunktionenMenuItem10.Name = "SonderfunktionenMenuItem10"
        Me.SonderfunktionenMenuItem10.Size = New System.Drawing.Size(384, 22)
        Me.SonderfunktionenMenuItem10.Text = "Rechnungsnummer erzeugen"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(381, 6)
        '
        'SonderFkt_Bezirke
        '
        Me.SonderFkt_Bezirke.Name = "SonderFkt_Bezirke"
        Me.SonderFkt_Bezirke.Size = New System.Drawing.Size(384, 22)
        Me.SonderFkt_Bezirke.Text = "Bezirke aus PLZ ableiten"
        '
        'SonderFkt_Ämter
        '
        Me.SonderFkt_Ämter.Name = "SonderFkt_Ämter"
        Me.SonderFkt_Ämter.Size = New System.Drawing.Size(384, 22)
        Me.SonderFkt_Ämter.Text = "Ämter auf die Mitglieder verteilen"
        '
        'SonderfunktionenMenuItem12
        '
        Me.SonderfunktionenMenuItem12.Name = "SonderfunktionenMenuItem12"
        Me.SonderfunktionenMenuItem12.Size = New System.Drawing.Size(384, 22)
        Me.SonderfunktionenMenuItem12.Text = "Landescode in Klartext"
        '
        'SonderfunktionenMenuItem17
        '
        Me.SonderfunktionenMenuItem17.Name = "SonderfunktionenMenuItem17"
        Me.SonderfunktionenMenuItem17.Size = New System.Drawing.Size(384, 22)
        Me.SonderfunktionenMenuItem17.Text = "Zahlungen 2016 übernehmen"
        '
        'SonderfunktionenMenuItem18
        '
        Me.SonderfunktionenMenuItem18.Name = "SonderfunktionenMenuItem18"
        Me.SonderfunktionenMenuItem18.Size = New System.Drawing.Size(384, 22)
        Me.SonderfunktionenMenuItem18.Text = "In die Gruppe die Adresse des 1.  Vorsitzenden eintragen"
        '
        'Tools
        '
        Me.Tools.AllowItemReorder = True
        Me.Tools.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Tools.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.Tools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolDALabel, Me.ToolDASep1, Me.ToolDAOpen, Me.ToolDAClose, Me.ToolDASep2, Me.ToolDADruckL, Me.ToolDADruckK, Me.ToolDAEMail, Me.ToolDASep3, Me.ToolDAProgEnd, Me.ToolKBSep1, Me.ToolKBLabel, Me.ToolKBSep2, Me.ToolKBTabelle, Me.ToolKBMaske, Me.ToolKBSep3, Me.ToolKBQuery, Me.ToolKBSep4, Me.ToolKBKonten, Me.ToolKBPositionen, Me.ToolKBSep5, Me.ToolKBücher, Me.ToolMGSep1, Me.ToolMGLabel, Me.ToolMGSep2, Me.ToolMGTabelle, Me.ToolMGMaske, Me.ToolMGSep3, Me.ToolMGNamSuch, Me.ToolMGQuery, Me.ToolMGSep4, Me.ToolMGSepa, Me.ToolSTSep1, Me.ToolSTLabel, Me.ToolSTSep2, Me.ToolSTInfo, Me.ToolSTInfo2, Me.ToolSDSep1, Me.ToolSDLabel, Me.ToolSDSep2, Me.ToolSDDatenfelder, Me.ToolSDFeldberechnung, Me.ToolAGSep1, Me.ToolAGLabel, Me.ToolAGSep2, Me.ToolAGKennzahlen, Me.ToolAGErforschen, Me.ToolAGSEPADruck, Me.ToolHESep1, Me.ToolHELabel, Me.ToolHESep2, Me.ToolHEHilfe, Me.ToolFESep1, Me.ToolFELabel, Me.ToolFESep2, Me.ToolFEUnter, Me.ToolFENeben, Me.ToolFEFree, Me.ToolStripSeparator40, Me.ToolArrange, Me.ToolDASaveAs, Me.ToolDAExport, Me.ToolStripSeparator2, Me.ToolMGLogbuch, Me.ToolStripSeparator36, Me.ToolSTInfo3, Me.ToolKBInfo, Me.ToolStripSeparator17, Me.ToolAGCompact, Me.ToolStripSeparator16, ToolAGTaschenrechner, Me.ToolStripSeparator38, Me.ToolAGEinstellungen, Me.ToolHESystem, Me.ToolFEHinter, Me.ToolKBMonate})
        Me.Tools.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.Tools.Location = New System.Drawing.Point(0, 28)
        Me.Tools.Name = "Tools"
        Me.Tools.Size = New System.Drawing.Size(1945, 32)
        Me.Tools.Stretch = True
        Me.Tools.TabIndex = 15
        Me.Tools.Text = "ToolStrip1"
        '
        'ToolDALabel
        '
        Me.ToolDALabel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolDALabel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolDALabel.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolDALabel.Name = "ToolDALabel"
        Me.ToolDALabel.Size = New System.Drawing.Size(32, 29)
        Me.ToolDALabel.Text = "Datei"
        '
        'ToolDASep1
        '
        Me.ToolDASep1.Name = "ToolDASep1"
        Me.ToolDASep1.Size = New System.Drawing.Size(6, 32)
        '
        'ToolDAOpen
        '
        Me.ToolDAOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolDAOpen.Image = CType(resources.GetObject("ToolDAOpen.Image"), System.Drawing.Image)
        Me.ToolDAOpen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolDAOpen.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolDAOpen.Name = "ToolDAOpen"
        Me.ToolDAOpen.Size = New System.Drawing.Size(24, 29)
        Me.ToolDAOpen.Text = "ToolStripButton1"
        Me.ToolDAOpen.ToolTipText = "Datenbank öffnen"
        '
        'ToolDAClose
        '
        Me.ToolDAClose.AutoSize = False
        Me.ToolDAClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolDAClose.Image = CType(resources.GetObject("ToolDAClose.Image"), System.Drawing.Image)
        Me.ToolDAClose.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolDAClose.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolDAClose.Name = "ToolDAClose"
        Me.ToolDAClose.Size = New System.Drawing.Size(29, 29)
        Me.ToolDAClose.Text = "ToolStripButton2"
        Me.ToolDAClose.ToolTipText = "Datenbank schließen"
        '
        'ToolDASep2
        '
        Me.ToolDASep2.AutoSize = False
        Me.ToolDASep2.Name = "ToolDASep2"
        Me.ToolDASep2.Size = New System.Drawing.Size(12, 32)
        '
        'ToolDADruckL
        '
        Me.ToolDADruckL.AutoSize = False
        Me.ToolDADruckL.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolDADruckL.Image = CType(resources.GetObject("ToolDADruckL.Image"), System.Drawing.Image)
        Me.ToolDADruckL.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolDADruckL.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolDADruckL.Name = "ToolDADruckL"
        Me.ToolDADruckL.Size = New System.Drawing.Size(29, 29)
        Me.ToolDADruckL.Text = "ToolStripButton5"
        Me.ToolDADruckL.ToolTipText = "Drucken (eigene Listen)"
        '
        'ToolDADruckK
        '
        Me.ToolDADruckK.AutoSize = False
        Me.ToolDADruckK.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolDADruckK.Image = CType(resources.GetObject("ToolDADruckK.Image"), System.Drawing.Image)
        Me.ToolDADruckK.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolDADruckK.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolDADruckK.Name = "ToolDADruckK"
        Me.ToolDADruckK.Size = New System.Drawing.Size(29, 29)
        Me.ToolDADruckK.Text = "ToolStripButton6"
        Me.ToolDADruckK.ToolTipText = "Drucken (Kassenbuch, Konten, Positionen)"
        '
        'ToolDAEMail
        '
        Me.ToolDAEMail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolDAEMail.Image = CType(resources.GetObject("ToolDAEMail.Image"), System.Drawing.Image)
        Me.ToolDAEMail.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolDAEMail.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolDAEMail.Name = "ToolDAEMail"
        Me.ToolDAEMail.Size = New System.Drawing.Size(24, 29)
        Me.ToolDAEMail.Text = "ToolStripButton1"
        Me.ToolDAEMail.ToolTipText = "E-Mails versenden"
        '
        'ToolDASep3
        '
        Me.ToolDASep3.AutoSize = False
        Me.ToolDASep3.Name = "ToolDASep3"
        Me.ToolDASep3.Size = New System.Drawing.Size(12, 32)
        '
        'ToolDAProgEnd
        '
        Me.ToolDAProgEnd.AutoSize = False
        Me.ToolDAProgEnd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolDAProgEnd.Image = CType(resources.GetObject("ToolDAProgEnd.Image"), System.Drawing.Image)
        Me.ToolDAProgEnd.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolDAProgEnd.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolDAProgEnd.Name = "ToolDAProgEnd"
        Me.ToolDAProgEnd.Size = New System.Drawing.Size(29, 29)
        Me.ToolDAProgEnd.Text = "ToolStripButton7"
        Me.ToolDAProgEnd.ToolTipText = "Programm beenden"
        '
        'ToolKBSep1
        '
        Me.ToolKBSep1.AutoSize = False
        Me.ToolKBSep1.Name = "ToolKBSep1"
        Me.ToolKBSep1.Size = New System.Drawing.Size(12, 32)
        '
        'ToolKBLabel
        '
        Me.ToolKBLabel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolKBLabel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolKBLabel.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolKBLabel.Name = "ToolKBLabel"
        Me.ToolKBLabel.Size = New System.Drawing.Size(64, 29)
        Me.ToolKBLabel.Text = "Kassenbuch"
        '
        'ToolKBSep2
        '
        Me.ToolKBSep2.Name = "ToolKBSep2"
        Me.ToolKBSep2.Size = New System.Drawing.Size(6, 32)
        '
        'ToolKBTabelle
        '
        Me.ToolKBTabelle.AutoSize = False
        Me.ToolKBTabelle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolKBTabelle.Image = CType(resources.GetObject("ToolKBTabelle.Image"), System.Drawing.Image)
        Me.ToolKBTabelle.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolKBTabelle.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolKBTabelle.Name = "ToolKBTabelle"
        Me.ToolKBTabelle.Size = New System.Drawing.Size(29, 29)
        Me.ToolKBTabelle.Text = "ToolStripButton1"
        Me.ToolKBTabelle.ToolTipText = "Kassenbuch anzeigen"
        '
        'ToolKBMaske
        '
        Me.ToolKBMaske.AutoSize = False
        Me.ToolKBMaske.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolKBMaske.Image = CType(resources.GetObject("ToolKBMaske.Image"), System.Drawing.Image)
        Me.ToolKBMaske.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolKBMaske.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolKBMaske.Name = "ToolKBMaske"
        Me.ToolKBMaske.Size = New System.Drawing.Size(29, 29)
        Me.ToolKBMaske.Text = "ToolStripButton2"
        Me.ToolKBMaske.ToolTipText = "Buchen"
        '
        'ToolKBSep3
        '
        Me.ToolKBSep3.AutoSize = False
        Me.ToolKBSep3.Name = "ToolKBSep3"
        Me.ToolKBSep3.Size = New System.Drawing.Size(12, 32)
        '
        'ToolKBQuery
        '
        Me.ToolKBQuery.AutoSize = False
        Me.ToolKBQuery.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolKBQuery.Image = CType(resources.GetObject("ToolKBQuery.Image"), System.Drawing.Image)
        Me.ToolKBQuery.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolKBQuery.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolKBQuery.Name = "ToolKBQuery"
        Me.ToolKBQuery.Size = New System.Drawing.Size(29, 29)
        Me.ToolKBQuery.Text = "ToolStripButton3"
        Me.ToolKBQuery.ToolTipText = "Buchungen auswählen"
        '
        'ToolKBSep4
        '
        Me.ToolKBSep4.AutoSize = False
        Me.ToolKBSep4.Name = "ToolKBSep4"
        Me.ToolKBSep4.Size = New System.Drawing.Size(12, 32)
        '
        'ToolKBKonten
        '
        Me.ToolKBKonten.AutoSize = False
        Me.ToolKBKonten.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolKBKonten.Image = CType(resources.GetObject("ToolKBKonten.Image"), System.Drawing.Image)
        Me.ToolKBKonten.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolKBKonten.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolKBKonten.Name = "ToolKBKonten"
        Me.ToolKBKonten.Size = New System.Drawing.Size(29, 29)
        Me.ToolKBKonten.Text = "ToolStripButton4"
        Me.ToolKBKonten.ToolTipText = "Kontostände anzeigen"
        '
        'ToolKBPositionen
        '
        Me.ToolKBPositionen.AutoSize = False
        Me.ToolKBPositionen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolKBPositionen.Image = CType(resources.GetObject("ToolKBPositionen.Image"), System.Drawing.Image)
        Me.ToolKBPositionen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolKBPositionen.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolKBPositionen.Name = "ToolKBPositionen"
        Me.ToolKBPositionen.Size = New System.Drawing.Size(29, 29)
        Me.ToolKBPositionen.Text = "ToolStripButton5"
        Me.ToolKBPositionen.ToolTipText = "Haushaltspositionen anzeigen"
        '
        'ToolKBSep5
        '
        Me.ToolKBSep5.AutoSize = False
        Me.ToolKBSep5.Name = "ToolKBSep5"
        Me.ToolKBSep5.Size = New System.Drawing.Size(12, 32)
        '
        'ToolKBücher
        '
        Me.ToolKBücher.AutoSize = False
        Me.ToolKBücher.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolKBücher.Image = CType(resources.GetObject("ToolKBücher.Image"), System.Drawing.Image)
        Me.ToolKBücher.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolKBücher.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolKBücher.Name = "ToolKBücher"
        Me.ToolKBücher.Size = New System.Drawing.Size(29, 29)
        Me.ToolKBücher.Text = "ToolStripButton6"
        Me.ToolKBücher.ToolTipText = "Kassenbuch auswählen"
        '
        'ToolMGSep1
        '
        Me.ToolMGSep1.AutoSize = False
        Me.ToolMGSep1.Name = "ToolMGSep1"
        Me.ToolMGSep1.Size = New System.Drawing.Size(12, 32)
        '
        'ToolMGLabel
        '
        Me.ToolMGLabel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolMGLabel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolMGLabel.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolMGLabel.Name = "ToolMGLabel"
        Me.ToolMGLabel.Size = New System.Drawing.Size(53, 29)
        Me.ToolMGLabel.Text = "Mitglieder"
        '
        'ToolMGSep2
        '
        Me.ToolMGSep2.AutoSize = False
        Me.ToolMGSep2.Name = "ToolMGSep2"
        Me.ToolMGSep2.Size = New System.Drawing.Size(12, 32)
        '
        'ToolMGTabelle
        '
        Me.ToolMGTabelle.AutoSize = False
        Me.ToolMGTabelle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolMGTabelle.Image = CType(resources.GetObject("ToolMGTabelle.Image"), System.Drawing.Image)
        Me.ToolMGTabelle.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolMGTabelle.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolMGTabelle.Name = "ToolMGTabelle"
        Me.ToolMGTabelle.Size = New System.Drawing.Size(29, 29)
        Me.ToolMGTabelle.Text = "ToolStripButton7"
        Me.ToolMGTabelle.ToolTipText = "Mitgliedertabelle"
        '
        'ToolMGMaske
        '
        Me.ToolMGMaske.AutoSize = False
        Me.ToolMGMaske.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolMGMaske.Image = CType(resources.GetObject("ToolMGMaske.Image"), System.Drawing.Image)
        Me.ToolMGMaske.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolMGMaske.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolMGMaske.Name = "ToolMGMaske"
        Me.ToolMGMaske.Size = New System.Drawing.Size(29, 29)
        Me.ToolMGMaske.Text = "ToolStripButton8"
        Me.ToolMGMaske.ToolTipText = "Eingabemaske"
        '
        'ToolMGSep3
        '
        Me.ToolMGSep3.AutoSize = False
        Me.ToolMGSep3.Name = "ToolMGSep3"
        Me.ToolMGSep3.Size = New System.Drawing.Size(12, 32)
        '
        'ToolMGNamSuch
        '
        Me.ToolMGNamSuch.AutoSize = False
        Me.ToolMGNamSuch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolMGNamSuch.Image = CType(resources.GetObject("ToolMGNamSuch.Image"), System.Drawing.Image)
        Me.ToolMGNamSuch.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolMGNamSuch.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolMGNamSuch.Name = "ToolMGNamSuch"
        Me.ToolMGNamSuch.Size = New System.Drawing.Size(29, 29)
        Me.ToolMGNamSuch.Text = "ToolStripButton9"
        Me.ToolMGNamSuch.ToolTipText = "Nach Namen suchen"
        '
        'ToolMGQuery
        '
        Me.ToolMGQuery.AutoSize = False
        Me.ToolMGQuery.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolMGQuery.Image = CType(resources.GetObject("ToolMGQuery.Image"), System.Drawing.Image)
        Me.ToolMGQuery.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolMGQuery.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolMGQuery.Name = "ToolMGQuery"
        Me.ToolMGQuery.Size = New System.Drawing.Size(29, 29)
        Me.ToolMGQuery.Text = "ToolStripButton10"
        Me.ToolMGQuery.ToolTipText = "Mitglieder auswählen"
        '
        'ToolMGSep4
        '
        Me.ToolMGSep4.AutoSize = False
        Me.ToolMGSep4.Name = "ToolMGSep4"
        Me.ToolMGSep4.Size = New System.Drawing.Size(12, 32)
        '
        'ToolMGSepa
        '
        Me.ToolMGSepa.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolMGSepa.Image = CType(resources.GetObject("ToolMGSepa.Image"), System.Drawing.Image)
        Me.ToolMGSepa.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolMGSepa.Name = "ToolMGSepa"
        Me.ToolMGSepa.Size = New System.Drawing.Size(24, 29)
        Me.ToolMGSepa.Text = "Beiträge einziehen (SEPA)"
        '
        'ToolSTSep1
        '
        Me.ToolSTSep1.AutoSize = False
        Me.ToolSTSep1.Name = "ToolSTSep1"
        Me.ToolSTSep1.Size = New System.Drawing.Size(12, 32)
        '
        'ToolSTLabel
        '
        Me.ToolSTLabel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolSTLabel.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolSTLabel.Name = "ToolSTLabel"
        Me.ToolSTLabel.Size = New System.Drawing.Size(45, 29)
        Me.ToolSTLabel.Text = "Statistik"
        '
        'ToolSTSep2
        '
        Me.ToolSTSep2.Name = "ToolSTSep2"
        Me.ToolSTSep2.Size = New System.Drawing.Size(6, 32)
        '
        'ToolSTInfo
        '
        Me.ToolSTInfo.AutoSize = False
        Me.ToolSTInfo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolSTInfo.Image = CType(resources.GetObject("ToolSTInfo.Image"), System.Drawing.Image)
        Me.ToolSTInfo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolSTInfo.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolSTInfo.Name = "ToolSTInfo"
        Me.ToolSTInfo.Size = New System.Drawing.Size(29, 29)
        Me.ToolSTInfo.ToolTipText = "Statistik"
        '
        'ToolSTInfo2
        '
        Me.ToolSTInfo2.AutoSize = False
        Me.ToolSTInfo2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolSTInfo2.Image = CType(resources.GetObject("ToolSTInfo2.Image"), System.Drawing.Image)
        Me.ToolSTInfo2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolSTInfo2.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolSTInfo2.Name = "ToolSTInfo2"
        Me.ToolSTInfo2.Size = New System.Drawing.Size(29, 29)
        Me.ToolSTInfo2.ToolTipText = "Statistik Beiträge"
        '
        'ToolSDSep1
        '
        Me.ToolSDSep1.AutoSize = False
        Me.ToolSDSep1.Name = "ToolSDSep1"
        Me.ToolSDSep1.Size = New System.Drawing.Size(12, 32)
        '
        'ToolSDLabel
        '
        Me.ToolSDLabel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolSDLabel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolSDLabel.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolSDLabel.Name = "ToolSDLabel"
        Me.ToolSDLabel.Size = New System.Drawing.Size(67, 29)
        Me.ToolSDLabel.Text = "Stammdaten"
        '
        'ToolSDSep2
        '
        Me.ToolSDSep2.Name = "ToolSDSep2"
        Me.ToolSDSep2.Size = New System.Drawing.Size(6, 32)
        '
        'ToolSDDatenfelder
        '
        Me.ToolSDDatenfelder.AutoSize = False
        Me.ToolSDDatenfelder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolSDDatenfelder.Image = CType(resources.GetObject("ToolSDDatenfelder.Image"), System.Drawing.Image)
        Me.ToolSDDatenfelder.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolSDDatenfelder.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolSDDatenfelder.Name = "ToolSDDatenfelder"
        Me.ToolSDDatenfelder.Size = New System.Drawing.Size(29, 29)
        Me.ToolSDDatenfelder.ToolTipText = "Mitglieder-Datenfelder bearbeiten"
        '
        'ToolSDFeldberechnung
        '
        Me.ToolSDFeldberechnung.AutoSize = False
        Me.ToolSDFeldberechnung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolSDFeldberechnung.Image = CType(resources.GetObject("ToolSDFeldberechnung.Image"), System.Drawing.Image)
        Me.ToolSDFeldberechnung.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolSDFeldberechnung.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolSDFeldberechnung.Name = "ToolSDFeldberechnung"
        Me.ToolSDFeldberechnung.Size = New System.Drawing.Size(29, 29)
        Me.ToolSDFeldberechnung.Text = "ToolStripButton1"
        Me.ToolSDFeldberechnung.ToolTipText = "Feldberechnungen und Werte"
        '
        'ToolAGSep1
        '
        Me.ToolAGSep1.AutoSize = False
        Me.ToolAGSep1.Name = "ToolAGSep1"
        Me.ToolAGSep1.Size = New System.Drawing.Size(12, 32)
        '
        'ToolAGLabel
        '
        Me.ToolAGLabel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolAGLabel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolAGLabel.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolAGLabel.Name = "ToolAGLabel"
        Me.ToolAGLabel.Size = New System.Drawing.Size(52, 29)
        Me.ToolAGLabel.Text = "Allgemein"
        '
        'ToolAGSep2
        '
        Me.ToolAGSep2.AutoSize = False
        Me.ToolAGSep2.Name = "ToolAGSep2"
        Me.ToolAGSep2.Size = New System.Drawing.Size(12, 32)
        '
        'ToolAGKennzahlen
        '
        Me.ToolAGKennzahlen.AutoSize = False
        Me.ToolAGKennzahlen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolAGKennzahlen.Image = CType(resources.GetObject("ToolAGKennzahlen.Image"), System.Drawing.Image)
        Me.ToolAGKennzahlen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolAGKennzahlen.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolAGKennzahlen.Name = "ToolAGKennzahlen"
        Me.ToolAGKennzahlen.Size = New System.Drawing.Size(29, 29)
        Me.ToolAGKennzahlen.Text = "ToolStripButton15"
        Me.ToolAGKennzahlen.ToolTipText = "Bank- Postleitzahlen, ONKZ"
        '
        'ToolAGErforschen
        '
        Me.ToolAGErforschen.AutoSize = False
        Me.ToolAGErforschen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolAGErforschen.Image = CType(resources.GetObject("ToolAGErforschen.Image"), System.Drawing.Image)
        Me.ToolAGErforschen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolAGErforschen.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolAGErforschen.Name = "ToolAGErforschen"
        Me.ToolAGErforschen.Size = New System.Drawing.Size(29, 29)
        Me.ToolAGErforschen.Text = "ToolStripButton1"
        Me.ToolAGErforschen.ToolTipText = "Datenbank erforschen"
        '
        'ToolAGSEPADruck
        '
        Me.ToolAGSEPADruck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolAGSEPADruck.Image = CType(resources.GetObject("ToolAGSEPADruck.Image"), System.Drawing.Image)
        Me.ToolAGSEPADruck.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolAGSEPADruck.Name = "ToolAGSEPADruck"
        Me.ToolAGSEPADruck.Size = New System.Drawing.Size(24, 29)
        Me.ToolAGSEPADruck.Text = "SEPA-Datei Drucken"
        '
        'ToolHESep1
        '
        Me.ToolHESep1.AutoSize = False
        Me.ToolHESep1.Name = "ToolHESep1"
        Me.ToolHESep1.Size = New System.Drawing.Size(12, 32)
        '
        'ToolHELabel
        '
        Me.ToolHELabel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolHELabel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolHELabel.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolHELabel.Name = "ToolHELabel"
        Me.ToolHELabel.Size = New System.Drawing.Size(28, 29)
        Me.ToolHELabel.Text = "Hilfe"
        '
        'ToolHESep2
        '
        Me.ToolHESep2.Name = "ToolHESep2"
        Me.ToolHESep2.Size = New System.Drawing.Size(6, 32)
        '
        'ToolHEHilfe
        '
        Me.ToolHEHilfe.AutoSize = False
        Me.ToolHEHilfe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolHEHilfe.Image = CType(resources.GetObject("ToolHEHilfe.Image"), System.Drawing.Image)
        Me.ToolHEHilfe.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolHEHilfe.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolHEHilfe.Name = "ToolHEHilfe"
        Me.ToolHEHilfe.Size = New System.Drawing.Size(29, 29)
        Me.ToolHEHilfe.Text = "ToolStripButton20"
        Me.ToolHEHilfe.ToolTipText = "Hilfe anzeigen"
        '
        'ToolFESep1
        '
        Me.ToolFESep1.Name = "ToolFESep1"
        Me.ToolFESep1.Size = New System.Drawing.Size(6, 32)
        '
        'ToolFELabel
        '
        Me.ToolFELabel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolFELabel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolFELabel.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolFELabel.Name = "ToolFELabel"
        Me.ToolFELabel.Size = New System.Drawing.Size(44, 29)
        Me.ToolFELabel.Text = "Fenster"
        '
        'ToolFESep2
        '
        Me.ToolFESep2.Name = "ToolFESep2"
        Me.ToolFESep2.Size = New System.Drawing.Size(6, 32)
        '
        'ToolFEUnter
        '
        Me.ToolFEUnter.AutoSize = False
        Me.ToolFEUnter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolFEUnter.Image = CType(resources.GetObject("ToolFEUnter.Image"), System.Drawing.Image)
        Me.ToolFEUnter.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolFEUnter.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolFEUnter.Name = "ToolFEUnter"
        Me.ToolFEUnter.Size = New System.Drawing.Size(29, 29)
        Me.ToolFEUnter.Text = "ToolStripButton1"
        Me.ToolFEUnter.ToolTipText = "Fenster untereinander"
        '
        'ToolFENeben
        '
        Me.ToolFENeben.AutoSize = False
        Me.ToolFENeben.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolFENeben.Image = CType(resources.GetObject("ToolFENeben.Image"), System.Drawing.Image)
        Me.ToolFENeben.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolFENeben.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolFENeben.Name = "ToolFENeben"
        Me.ToolFENeben.Size = New System.Drawing.Size(29, 29)
        Me.ToolFENeben.Text = "ToolStripButton2"
        Me.ToolFENeben.ToolTipText = "Fenster nebeneinander"
        '
        'ToolFEFree
        '
        Me.ToolFEFree.AutoSize = False
        Me.ToolFEFree.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolFEFree.Image = CType(resources.GetObject("ToolFEFree.Image"), System.Drawing.Image)
        Me.ToolFEFree.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolFEFree.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolFEFree.Name = "ToolFEFree"
        Me.ToolFEFree.Size = New System.Drawing.Size(29, 29)
        Me.ToolFEFree.Text = "ToolStripButton1"
        Me.ToolFEFree.ToolTipText = "Fenster freigeben"
        '
        'ToolStripSeparator40
        '
        Me.ToolStripSeparator40.AutoSize = False
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(12, 32)
        '
        'ToolArrange
        '
        Me.ToolArrange.Image = CType(resources.GetObject("ToolArrange.Image"), System.Drawing.Image)
        Me.ToolArrange.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolArrange.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolArrange.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolArrange.Name = "ToolArrange"
        Me.ToolArrange.Size = New System.Drawing.Size(57, 29)
        Me.ToolArrange.Text = "anordnen"
        Me.ToolArrange.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolArrange.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.ToolArrange.ToolTipText = resources.GetString("ToolArrange.ToolTipText")
        '
        'ToolDASaveAs
        '
        Me.ToolDASaveAs.AutoSize = False
        Me.ToolDASaveAs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolDASaveAs.Image = CType(resources.GetObject("ToolDASaveAs.Image"), System.Drawing.Image)
        Me.ToolDASaveAs.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolDASaveAs.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolDASaveAs.Name = "ToolDASaveAs"
        Me.ToolDASaveAs.Size = New System.Drawing.Size(29, 29)
        Me.ToolDASaveAs.Text = "ToolStripButton3"
        Me.ToolDASaveAs.ToolTipText = "Datenbank speichern unter"
        '
        'ToolDAExport
        '
        Me.ToolDAExport.AutoSize = False
        Me.ToolDAExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolDAExport.Image = CType(resources.GetObject("ToolDAExport.Image"), System.Drawing.Image)
        Me.ToolDAExport.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolDAExport.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolDAExport.Name = "ToolDAExport"
        Me.ToolDAExport.Size = New System.Drawing.Size(29, 29)
        Me.ToolDAExport.Text = "ToolStripButton4"
        Me.ToolDAExport.ToolTipText = "Daten exportieren"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.AutoSize = False
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(12, 32)
        '
        'ToolMGLogbuch
        '
        Me.ToolMGLogbuch.AutoSize = False
        Me.ToolMGLogbuch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolMGLogbuch.Image = CType(resources.GetObject("ToolMGLogbuch.Image"), System.Drawing.Image)
        Me.ToolMGLogbuch.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolMGLogbuch.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolMGLogbuch.Name = "ToolMGLogbuch"
        Me.ToolMGLogbuch.Size = New System.Drawing.Size(29, 29)
        Me.ToolMGLogbuch.Text = "ToolStripButton11"
        Me.ToolMGLogbuch.ToolTipText = "Logbuch anzeigen"
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.AutoSize = False
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(12, 32)
        '
        'ToolSTInfo3
        '
        Me.ToolSTInfo3.AutoSize = False
        Me.ToolSTInfo3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolSTInfo3.Image = CType(resources.GetObject("ToolSTInfo3.Image"), System.Drawing.Image)
        Me.ToolSTInfo3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolSTInfo3.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolSTInfo3.Name = "ToolSTInfo3"
        Me.ToolSTInfo3.Size = New System.Drawing.Size(29, 29)
        Me.ToolSTInfo3.ToolTipText = "Statistik Kreuztabelle"
        '
        'ToolKBInfo
        '
        Me.ToolKBInfo.AutoSize = False
        Me.ToolKBInfo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolKBInfo.Image = CType(resources.GetObject("ToolKBInfo.Image"), System.Drawing.Image)
        Me.ToolKBInfo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolKBInfo.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolKBInfo.Name = "ToolKBInfo"
        Me.ToolKBInfo.Size = New System.Drawing.Size(29, 29)
        Me.ToolKBInfo.ToolTipText = "Statistik: Beiträge >> Mitglieder"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.AutoSize = False
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(12, 32)
        '
        'ToolAGCompact
        '
        Me.ToolAGCompact.AutoSize = False
        Me.ToolAGCompact.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolAGCompact.Image = CType(resources.GetObject("ToolAGCompact.Image"), System.Drawing.Image)
        Me.ToolAGCompact.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolAGCompact.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolAGCompact.Name = "ToolAGCompact"
        Me.ToolAGCompact.Size = New System.Drawing.Size(29, 29)
        Me.ToolAGCompact.Text = "ToolStripButton17"
        Me.ToolAGCompact.ToolTipText = "Datenbank reparieren/komprimieren"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.AutoSize = False
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(12, 32)
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.AutoSize = False
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(12, 32)
        '
        'ToolAGEinstellungen
        '
        Me.ToolAGEinstellungen.AutoSize = False
        Me.ToolAGEinstellungen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolAGEinstellungen.Image = CType(resources.GetObject("ToolAGEinstellungen.Image"), System.Drawing.Image)
        Me.ToolAGEinstellungen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolAGEinstellungen.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolAGEinstellungen.Name = "ToolAGEinstellungen"
        Me.ToolAGEinstellungen.Size = New System.Drawing.Size(29, 29)
        Me.ToolAGEinstellungen.Text = "ToolStripButton19"
        Me.ToolAGEinstellungen.ToolTipText = "Programmeinstellungen"
        '
        'ToolHESystem
        '
        Me.ToolHESystem.AutoSize = False
        Me.ToolHESystem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolHESystem.Image = CType(resources.GetObject("ToolHESystem.Image"), System.Drawing.Image)
        Me.ToolHESystem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolHESystem.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolHESystem.Name = "ToolHESystem"
        Me.ToolHESystem.Size = New System.Drawing.Size(29, 29)
        Me.ToolHESystem.Text = "ToolStripButton21"
        Me.ToolHESystem.ToolTipText = "Systeminformationen"
        '
        'ToolFEHinter
        '
        Me.ToolFEHinter.AutoSize = False
        Me.ToolFEHinter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolFEHinter.Image = CType(resources.GetObject("ToolFEHinter.Image"), System.Drawing.Image)
        Me.ToolFEHinter.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolFEHinter.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ToolFEHinter.Name = "ToolFEHinter"
        Me.ToolFEHinter.Size = New System.Drawing.Size(29, 29)
        Me.ToolFEHinter.Text = "ToolStripButton3"
        Me.ToolFEHinter.ToolTipText = "Fenster hintereinander gestaffelt"
        '
        'ToolKBMonate
        '
        Me.ToolKBMonate.AutoSize = False
        Me.ToolKBMonate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolKBMonate.Image = CType(resources.GetObject("ToolKBMonate.Image"), System.Drawing.Image)
        Me.ToolKBMonate.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolKBMonate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolKBMonate.Name = "ToolKBMonate"
        Me.ToolKBMonate.Size = New System.Drawing.Size(29, 29)
        Me.ToolKBMonate.Text = "Jahresübersicht"
        '
        'OpenFileDialog_MDB_ACCDB
        '
        Me.OpenFileDialog_MDB_ACCDB.FileName = "Datenbank"
        Me.OpenFileDialog_MDB_ACCDB.Filter = "Access (*.mdb)|*.mdb|Access 2007(*.accdb)|*.accdb"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.FileName = "Datenbank"
        '
        'OpenFileDialog_MDB
        '
        Me.OpenFileDialog_MDB.FileName = "Datenbank"
        Me.OpenFileDialog_MDB.Filter = "Access (*.mdb)|*.mdb"
        '
        'picLogo
        '
        Me.picLogo.BackColor = System.Drawing.SystemColors.Control
        Me.picLogo.BackgroundImage = CType(resources.GetObject("picLogo.BackgroundImage"), System.Drawing.Image)
        Me.picLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picLogo.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.picLogo.Location = New System.Drawing.Point(998, 351)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(98, 88)
        Me.picLogo.TabIndex = 19
        Me.picLogo.TabStop = False
        Me.picLogo.Visible = False
        '
        'StatusZeile
        '
        Me.StatusZeile.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.StatusZeile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel5, Me.StatusDatenbank, Me.StatusRO, Me.ToolStripStatusLabel7, Me.StatusMCount, Me.ToolStripStatusLabel6, Me.StatusRefDate, Me.ToolStripStatusLabel8, Me.StatusKB, Me.ToolStripStatusLabel9, Me.StatusSichDate})
        Me.StatusZeile.Location = New System.Drawing.Point(0, 562)
        Me.StatusZeile.Name = "StatusZeile"
        Me.StatusZeile.Size = New System.Drawing.Size(1945, 22)
        Me.StatusZeile.TabIndex = 21
        Me.StatusZeile.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(67, 17)
        Me.ToolStripStatusLabel5.Text = "Datenbank:"
        '
        'StatusDatenbank
        '
        Me.StatusDatenbank.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.StatusDatenbank.Name = "StatusDatenbank"
        Me.StatusDatenbank.Size = New System.Drawing.Size(1462, 17)
        Me.StatusDatenbank.Spring = True
        Me.StatusDatenbank.Text = "nicht geladen"
        Me.StatusDatenbank.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusRO
        '
        Me.StatusRO.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.StatusRO.ForeColor = System.Drawing.Color.Red
        Me.StatusRO.Name = "StatusRO"
        Me.StatusRO.Size = New System.Drawing.Size(74, 17)
        Me.StatusRO.Text = "NUR LESEN!"
        Me.StatusRO.Visible = False
        '
        'ToolStripStatusLabel7
        '
        Me.ToolStripStatusLabel7.Name = "ToolStripStatusLabel7"
        Me.ToolStripStatusLabel7.Size = New System.Drawing.Size(64, 17)
        Me.ToolStripStatusLabel7.Text = "Mitglieder:"
        '
        'StatusMCount
        '
        Me.StatusMCount.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.StatusMCount.Name = "StatusMCount"
        Me.StatusMCount.Size = New System.Drawing.Size(12, 17)
        Me.StatusMCount.Text = "?"
        '
        'ToolStripStatusLabel6
        '
        Me.ToolStripStatusLabel6.Name = "ToolStripStatusLabel6"
        Me.ToolStripStatusLabel6.Size = New System.Drawing.Size(93, 17)
        Me.ToolStripStatusLabel6.Text = "Referenzdatum: "
        '
        'StatusRefDate
        '
        Me.StatusRefDate.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.StatusRefDate.Name = "StatusRefDate"
        Me.StatusRefDate.Size = New System.Drawing.Size(12, 17)
        Me.StatusRefDate.Text = "?"
        '
        'ToolStripStatusLabel8
        '
        Me.ToolStripStatusLabel8.Name = "ToolStripStatusLabel8"
        Me.ToolStripStatusLabel8.Size = New System.Drawing.Size(73, 17)
        Me.ToolStripStatusLabel8.Text = "Kassenbuch:"
        '
        'StatusKB
        '
        Me.StatusKB.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.StatusKB.Name = "StatusKB"
        Me.StatusKB.Size = New System.Drawing.Size(12, 17)
        Me.StatusKB.Text = "?"
        '
        'ToolStripStatusLabel9
        '
        Me.ToolStripStatusLabel9.Name = "ToolStripStatusLabel9"
        Me.ToolStripStatusLabel9.Size = New System.Drawing.Size(97, 17)
        Me.ToolStripStatusLabel9.Text = "Letzte Sicherung:"
        '
        'StatusSichDate
        '
        Me.StatusSichDate.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.StatusSichDate.Name = "StatusSichDate"
        Me.StatusSichDate.Size = New System.Drawing.Size(38, 17)
        Me.StatusSichDate.Text = "keine"
        '
        'laRegi
        '
        Me.laRegi.BackColor = System.Drawing.SystemColors.Control
        Me.laRegi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.laRegi.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.laRegi.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.laRegi.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.laRegi.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.laRegi.Location = New System.Drawing.Point(0, 544)
        Me.laRegi.Name = "laRegi"
        Me.laRegi.Size = New System.Drawing.Size(1945, 18)
        Me.laRegi.TabIndex = 24
        Me.laRegi.Text = "CyviVan"
        Me.laRegi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Programm_Start
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1945, 584)
        Me.Controls.Add(Me.laRegi)
        Me.Controls.Add(Me.StatusZeile)
        Me.Controls.Add(Me.picLogo)
        Me.Controls.Add(Me.Tools)
        Me.Controls.Add(Me.Menue)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Name = "Programm_Start"
        Me.TransparencyKey = System.Drawing.SystemColors.Control
        Me.Menue.ResumeLayout(False)
        Me.Menue.PerformLayout()
        Me.Tools.ResumeLayout(False)
        Me.Tools.PerformLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusZeile.ResumeLayout(False)
        Me.StatusZeile.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
