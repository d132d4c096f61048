Partial Class frmAdressen
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdressen))
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txtSucheZusatz = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtSucheEmail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtSucheTel = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cbMitGesp = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cboUAdressen = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtSucheOrt = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtSuchePLZ = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtSucheSuchschluessel = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.btnDel = New Infragistics.Win.Misc.UltraButton()
        Me.UltraButton3 = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnProjekte = New System.Windows.Forms.Button()
        Me.btnAlle = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblSuchSchl = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.btnvCard = New System.Windows.Forms.Button()
        Me.cbAdresseGesperrt = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lbUID = New System.Windows.Forms.Label()
        Me.txtUID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.umeGebDatF = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.umeGebDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.btnAnsprechpersonen = New System.Windows.Forms.Button()
        Me.txtFVorname = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtFName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cbAnschrift = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cmbSprache = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.KnopfSesamAdr = New System.Windows.Forms.Button()
        Me.txtBemerkung4 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtBemerkung3 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtBemerkung2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtBemerkung1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtFAdressId = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtTel4 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtTel4B = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtTel3 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtTel3B = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtTel2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtTel2B = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtTel1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtTel1B = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtHomepage = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtEmail4 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtEmail3 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtEmail2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtEmail1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtKurzadresse = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtBriefanrede2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtBriefanrede1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtOrt = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPLZ = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtLand = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPostfach = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtStrasse = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusatz2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusatz1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtVorname = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtAnrede = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtSuchschluessel = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnClose1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeu1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnCopy2 = New System.Windows.Forms.Button()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.umeAHVN = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.umeAHV = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.umeAHVFN = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.umeAHVF = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.lbSTE = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lbAdressgruppen = New System.Windows.Forms.ListBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnTwixTel = New System.Windows.Forms.Button()
        Me.btnDrucken = New System.Windows.Forms.Button()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.btnProBearbeiten = New System.Windows.Forms.Button()
        Me.btnProErstellen = New System.Windows.Forms.Button()
        Me.btnHomepage = New System.Windows.Forms.Button()
        Me.btnEmail4 = New System.Windows.Forms.Button()
        Me.btnEmail3 = New System.Windows.Forms.Button()
        Me.btnEmail2 = New System.Windows.Forms.Button()
        Me.btnEmail1 = New System.Windows.Forms.Button()
        Me.btnLast1 = New System.Windows.Forms.Button()
        Me.btnFirst1 = New System.Windows.Forms.Button()
        Me.btnPrev1 = New System.Windows.Forms.Button()
        Me.btnNext1 = New System.Windows.Forms.Button()
        Me.btnAdresse = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.txtZusN20 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZus20 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusN19 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZus19 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusN18 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZus18 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusN17 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZus17 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusN16 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZus16 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusN15 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZus15 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusN14 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZus14 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusN13 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZus13 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusN12 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZus12 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusN11 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZus11 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusN10 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZus10 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusN9 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZus9 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusN8 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZus8 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusN7 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZus7 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusN6 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZus6 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusN5 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZus5 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusN4 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZus4 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusN3 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZus3 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusN2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZus2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusN1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZus1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnZusatzfelderDefinieren = New Infragistics.Win.Misc.UltraButton()
        Me.btnClose2 = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete2 = New Infragistics.Win.Misc.UltraButton()
        Me.btnSpeichern2 = New Infragistics.Win.Misc.UltraButton()
        Me.lblZusatz20 = New System.Windows.Forms.Label()
        Me.lblZusatz19 = New System.Windows.Forms.Label()
        Me.lblZusatz18 = New System.Windows.Forms.Label()
        Me.lblZusatz17 = New System.Windows.Forms.Label()
        Me.lblZusatz16 = New System.Windows.Forms.Label()
        Me.lblZusatz15 = New System.Windows.Forms.Label()
        Me.lblZusatz14 = New System.Windows.Forms.Label()
        Me.lblZusatz13 = New System.Windows.Forms.Label()
        Me.lblZusatz12 = New System.Windows.Forms.Label()
        Me.lblZusatz11 = New System.Windows.Forms.Label()
        Me.lblZusatz10 = New System.Windows.Forms.Label()
        Me.lblZusatz9 = New System.Windows.Forms.Label()
        Me.lblZusatz8 = New System.Windows.Forms.Label()
        Me.lblZusatz7 = New System.Windows.Forms.Label()
        Me.lblZusatz6 = New System.Windows.Forms.Label()
        Me.lblZusatz5 = New System.Windows.Forms.Label()
        Me.lblZusatz4 = New System.Windows.Forms.Label()
        Me.lblZusatz3 = New System.Windows.Forms.Label()
        Me.lblZusatz2 = New System.Windows.Forms.Label()
        Me.lblZusatz1 = New System.Windows.Forms.Label()
        Me.lblSuchschluessel2 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.btnLast2 = New System.Windows.Forms.Button()
        Me.btnFirst2 = New System.Windows.Forms.Button()
        Me.btnPrev2 = New System.Windows.Forms.Button()
        Me.btnNext2 = New System.Windows.Forms.Button()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.txtBemerkungSuche = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtBemerkung = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtSuchBem = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnClose3 = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete3 = New Infragistics.Win.Misc.UltraButton()
        Me.btnSpeichern3 = New Infragistics.Win.Misc.UltraButton()
        Me.lblSuchschluesselSuche = New System.Windows.Forms.Label()
        Me.lblSuchBem = New System.Windows.Forms.Label()
        Me.lblSuchschluessel3 = New System.Windows.Forms.Label()
        Me.lblCode3 = New System.Windows.Forms.Label()
        Me.btnDelSucheBem = New System.Windows.Forms.Button()
        Me.btnLast3 = New System.Windows.Forms.Button()
        Me.btnFirst3 = New System.Windows.Forms.Button()
        Me.btnPrev3 = New System.Windows.Forms.Button()
        Me.btnNext3 = New System.Windows.Forms.Button()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.btnDateiKopieren = New Infragistics.Win.Misc.UltraButton()
        Me.btnDateiEinfuegen = New Infragistics.Win.Misc.UltraButton()
        Me.txtPfadDokumente = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtOrdner = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnDelDatei = New Infragistics.Win.Misc.UltraButton()
        Me.btnClose4 = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete4 = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeu4 = New Infragistics.Win.Misc.UltraButton()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnAnhang = New System.Windows.Forms.Button()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.ucSeite = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.cbVorschau = New System.Windows.Forms.CheckBox()
        Me.UltraTrackBarPreview = New Infragistics.Win.UltraWinEditors.UltraTrackBar()
        Me.UltraPanelPreiview = New Infragistics.Win.Misc.UltraPanel()
        Me.ulKeinDokument = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPictureBoxPreview = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cb1 = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lv1 = New System.Windows.Forms.ListView()
        Me.ColumnHeaderName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderModifyDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderTitel = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.ExpTree1 = New ExpTreeLib.ExpTree()
        Me.lblSuchschluessel4 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.btnText = New System.Windows.Forms.Button()
        Me.btnExcel = New System.Windows.Forms.Button()
        Me.btnWord = New System.Windows.Forms.Button()
        Me.btnLast4 = New System.Windows.Forms.Button()
        Me.btnFirst4 = New System.Windows.Forms.Button()
        Me.btnPrev4 = New System.Windows.Forms.Button()
        Me.btnNext4 = New System.Windows.Forms.Button()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.txtCode5 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnClose5 = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete5 = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeu5 = New Infragistics.Win.Misc.UltraButton()
        Me.btnChange5 = New Infragistics.Win.Misc.UltraButton()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Panel3UAdr = New System.Windows.Forms.Panel()
        Me.lbAdresse = New System.Windows.Forms.Label()
        Me.lblCode5 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.lblSuchschluessel5 = New System.Windows.Forms.Label()
        Me.lblSuch5 = New System.Windows.Forms.Label()
        Me.btnAdresse5 = New System.Windows.Forms.Button()
        Me.btnLast5 = New System.Windows.Forms.Button()
        Me.btnFirst5 = New System.Windows.Forms.Button()
        Me.btnPrev5 = New System.Windows.Forms.Button()
        Me.btnNext5 = New System.Windows.Forms.Button()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.txtSucheText = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtSucheCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnClose6 = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete6 = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeu6 = New Infragistics.Win.Misc.UltraButton()
        Me.btnChange6 = New Infragistics.Win.Misc.UltraButton()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.lblCode6 = New System.Windows.Forms.Label()
        Me.btnAlle6 = New System.Windows.Forms.Button()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.DsAdressen1 = New IXRERA.dsAdressen()
        Me.FileSystemWatcher1 = New System.IO.FileSystemWatcher()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.txtSucheZusatz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSucheEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSucheTel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbMitGesp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboUAdressen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSucheOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSuchePLZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSucheSuchschluessel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.cbAdresseGesperrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.umeGebDatF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.umeGebDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFVorname, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbAnschrift, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSprache, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFAdressId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTel4B, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTel3B, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTel2B, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTel1B, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHomepage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKurzadresse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBriefanrede2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBriefanrede1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPLZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPostfach, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStrasse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusatz2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusatz1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVorname, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnrede, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSuchschluessel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.txtZusN20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZus20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusN19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZus19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusN18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZus18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusN17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZus17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusN16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZus16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusN15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZus15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusN14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZus14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusN13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZus13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusN12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZus12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusN11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZus11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusN10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZus10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusN9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZus9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusN8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZus8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusN7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZus7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusN6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZus6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusN5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZus5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusN4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZus4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusN3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZus3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusN2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZus2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusN1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZus1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.txtBemerkungSuche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSuchBem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        CType(Me.txtPfadDokumente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrdner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.ucSeite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTrackBarPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanelPreiview.ClientArea.SuspendLayout()
        Me.UltraPanelPreiview.SuspendLayout()
        CType(Me.cb1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        CType(Me.txtCode5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3UAdr.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        CType(Me.txtSucheText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSucheCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.DsAdressen1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Location = New System.Drawing.Point(0, -2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Padding = New System.Drawing.Point(3, 3)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1076, 559)
        Me.TabControl1.TabIndex = 7
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label49)
        Me.TabPage1.Controls.Add(Me.txtSucheZusatz)
        Me.TabPage1.Controls.Add(Me.Label48)
        Me.TabPage1.Controls.Add(Me.Label47)
        Me.TabPage1.Controls.Add(Me.txtSucheEmail)
        Me.TabPage1.Controls.Add(Me.txtSucheTel)
        Me.TabPage1.Controls.Add(Me.cbMitGesp)
        Me.TabPage1.Controls.Add(Me.cboUAdressen)
        Me.TabPage1.Controls.Add(Me.txtSucheOrt)
        Me.TabPage1.Controls.Add(Me.txtSuchePLZ)
        Me.TabPage1.Controls.Add(Me.txtSucheSuchschluessel)
        Me.TabPage1.Controls.Add(Me.btnClose)
        Me.TabPage1.Controls.Add(Me.btnDel)
        Me.TabPage1.Controls.Add(Me.UltraButton3)
        Me.TabPage1.Controls.Add(Me.btnOK)
        Me.TabPage1.Controls.Add(Me.btnProjekte)
        Me.TabPage1.Controls.Add(Me.btnAlle)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.lblSuchSchl)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(1068, 533)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = " Übersicht "
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(8, 33)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(78, 20)
        Me.Label49.TabIndex = 26
        Me.Label49.Text = "Zusätze"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSucheZusatz
        '
        Me.txtSucheZusatz.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtSucheZusatz.Location = New System.Drawing.Point(92, 35)
        Me.txtSucheZusatz.MaxLength = 30
        Me.txtSucheZusatz.Name = "txtSucheZusatz"
        Me.txtSucheZusatz.Size = New System.Drawing.Size(270, 19)
        Me.txtSucheZusatz.TabIndex = 4
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(481, 33)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(36, 20)
        Me.Label48.TabIndex = 24
        Me.Label48.Text = "E-Mail"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(374, 33)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(25, 20)
        Me.Label47.TabIndex = 23
        Me.Label47.Text = "Tel."
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSucheEmail
        '
        Me.txtSucheEmail.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtSucheEmail.Location = New System.Drawing.Point(523, 34)
        Me.txtSucheEmail.MaxLength = 100
        Me.txtSucheEmail.Name = "txtSucheEmail"
        Me.txtSucheEmail.Size = New System.Drawing.Size(150, 19)
        Me.txtSucheEmail.TabIndex = 6
        '
        'txtSucheTel
        '
        Me.txtSucheTel.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtSucheTel.Location = New System.Drawing.Point(405, 34)
        Me.txtSucheTel.MaxLength = 20
        Me.txtSucheTel.Name = "txtSucheTel"
        Me.txtSucheTel.Size = New System.Drawing.Size(72, 19)
        Me.txtSucheTel.TabIndex = 5
        '
        'cbMitGesp
        '
        Me.cbMitGesp.Location = New System.Drawing.Point(742, 34)
        Me.cbMitGesp.Name = "cbMitGesp"
        Me.cbMitGesp.Size = New System.Drawing.Size(173, 20)
        Me.cbMitGesp.TabIndex = 13
        Me.cbMitGesp.Text = "gesperrte Adressen anzeigen"
        Me.cbMitGesp.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cboUAdressen
        '
        Me.cboUAdressen.Location = New System.Drawing.Point(931, 34)
        Me.cboUAdressen.Name = "cboUAdressen"
        Me.cboUAdressen.Size = New System.Drawing.Size(129, 20)
        Me.cboUAdressen.TabIndex = 14
        Me.cboUAdressen.Text = "ohne Unteradressen"
        Me.cboUAdressen.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtSucheOrt
        '
        Me.txtSucheOrt.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtSucheOrt.Location = New System.Drawing.Point(523, 9)
        Me.txtSucheOrt.MaxLength = 40
        Me.txtSucheOrt.Name = "txtSucheOrt"
        Me.txtSucheOrt.Size = New System.Drawing.Size(150, 19)
        Me.txtSucheOrt.TabIndex = 3
        '
        'txtSuchePLZ
        '
        Me.txtSuchePLZ.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtSuchePLZ.Location = New System.Drawing.Point(405, 9)
        Me.txtSuchePLZ.MaxLength = 10
        Me.txtSuchePLZ.Name = "txtSuchePLZ"
        Me.txtSuchePLZ.Size = New System.Drawing.Size(72, 19)
        Me.txtSuchePLZ.TabIndex = 2
        '
        'txtSucheSuchschluessel
        '
        Me.txtSucheSuchschluessel.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtSucheSuchschluessel.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSucheSuchschluessel.Location = New System.Drawing.Point(92, 9)
        Me.txtSucheSuchschluessel.MaxLength = 50
        Me.txtSucheSuchschluessel.Name = "txtSucheSuchschluessel"
        Me.txtSucheSuchschluessel.Size = New System.Drawing.Size(270, 19)
        Me.txtSucheSuchschluessel.TabIndex = 1
        '
        'btnClose
        '
        Me.btnClose.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(985, 8)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 12
        Me.btnClose.Text = "&Schliessen"
        Me.btnClose.UseAppStyling = False
        Me.btnClose.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDel
        '
        Me.btnDel.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnDel.Location = New System.Drawing.Point(904, 8)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(75, 23)
        Me.btnDel.TabIndex = 11
        Me.btnDel.Text = "&Löschen"
        Me.btnDel.UseAppStyling = False
        Me.btnDel.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraButton3
        '
        Me.UltraButton3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.UltraButton3.Location = New System.Drawing.Point(742, 8)
        Me.UltraButton3.Name = "UltraButton3"
        Me.UltraButton3.Size = New System.Drawing.Size(75, 23)
        Me.UltraButton3.TabIndex = 9
        Me.UltraButton3.Text = "&Neu"
        Me.UltraButton3.UseAppStyling = False
        Me.UltraButton3.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnOK.Location = New System.Drawing.Point(823, 8)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "&Wählen"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnProjekte
        '
        Me.btnProjekte.AccessibleDescription = ""
        Me.btnProjekte.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnProjekte.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProjekte.ForeColor = System.Drawing.SystemColors.Control
        Me.btnProjekte.Image = CType(resources.GetObject("btnProjekte.Image"), System.Drawing.Image)
        Me.btnProjekte.Location = New System.Drawing.Point(709, 6)
        Me.btnProjekte.Name = "btnProjekte"
        Me.btnProjekte.Size = New System.Drawing.Size(25, 25)
        Me.btnProjekte.TabIndex = 8
        Me.ToolTip2.SetToolTip(Me.btnProjekte, "Projekt bearbeiten")
        '
        'btnAlle
        '
        Me.btnAlle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAlle.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAlle.Image = CType(resources.GetObject("btnAlle.Image"), System.Drawing.Image)
        Me.btnAlle.Location = New System.Drawing.Point(679, 6)
        Me.btnAlle.Name = "btnAlle"
        Me.btnAlle.Size = New System.Drawing.Size(25, 25)
        Me.btnAlle.TabIndex = 7
        Me.ToolTip2.SetToolTip(Me.btnAlle, "Suche löschen")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(481, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 20)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Ort"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(374, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 20)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "PLZ"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSuchSchl
        '
        Me.lblSuchSchl.Location = New System.Drawing.Point(8, 8)
        Me.lblSuchSchl.Name = "lblSuchSchl"
        Me.lblSuchSchl.Size = New System.Drawing.Size(78, 20)
        Me.lblSuchSchl.TabIndex = 20
        Me.lblSuchSchl.Text = "Suchschlüssel"
        Me.lblSuchSchl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.btnvCard)
        Me.TabPage2.Controls.Add(Me.cbAdresseGesperrt)
        Me.TabPage2.Controls.Add(Me.lbUID)
        Me.TabPage2.Controls.Add(Me.txtUID)
        Me.TabPage2.Controls.Add(Me.Label44)
        Me.TabPage2.Controls.Add(Me.umeGebDatF)
        Me.TabPage2.Controls.Add(Me.umeGebDat)
        Me.TabPage2.Controls.Add(Me.Label43)
        Me.TabPage2.Controls.Add(Me.btnAnsprechpersonen)
        Me.TabPage2.Controls.Add(Me.txtFVorname)
        Me.TabPage2.Controls.Add(Me.txtFName)
        Me.TabPage2.Controls.Add(Me.cbAnschrift)
        Me.TabPage2.Controls.Add(Me.cmbSprache)
        Me.TabPage2.Controls.Add(Me.KnopfSesamAdr)
        Me.TabPage2.Controls.Add(Me.txtBemerkung4)
        Me.TabPage2.Controls.Add(Me.txtBemerkung3)
        Me.TabPage2.Controls.Add(Me.txtBemerkung2)
        Me.TabPage2.Controls.Add(Me.txtBemerkung1)
        Me.TabPage2.Controls.Add(Me.txtFAdressId)
        Me.TabPage2.Controls.Add(Me.txtTel4)
        Me.TabPage2.Controls.Add(Me.txtTel4B)
        Me.TabPage2.Controls.Add(Me.txtTel3)
        Me.TabPage2.Controls.Add(Me.txtTel3B)
        Me.TabPage2.Controls.Add(Me.txtTel2)
        Me.TabPage2.Controls.Add(Me.txtTel2B)
        Me.TabPage2.Controls.Add(Me.txtTel1)
        Me.TabPage2.Controls.Add(Me.txtTel1B)
        Me.TabPage2.Controls.Add(Me.txtHomepage)
        Me.TabPage2.Controls.Add(Me.txtEmail4)
        Me.TabPage2.Controls.Add(Me.txtEmail3)
        Me.TabPage2.Controls.Add(Me.txtEmail2)
        Me.TabPage2.Controls.Add(Me.txtEmail1)
        Me.TabPage2.Controls.Add(Me.txtKurzadresse)
        Me.TabPage2.Controls.Add(Me.txtBriefanrede2)
        Me.TabPage2.Controls.Add(Me.txtBriefanrede1)
        Me.TabPage2.Controls.Add(Me.txtOrt)
        Me.TabPage2.Controls.Add(Me.txtPLZ)
        Me.TabPage2.Controls.Add(Me.txtLand)
        Me.TabPage2.Controls.Add(Me.txtPostfach)
        Me.TabPage2.Controls.Add(Me.txtStrasse)
        Me.TabPage2.Controls.Add(Me.txtZusatz2)
        Me.TabPage2.Controls.Add(Me.txtZusatz1)
        Me.TabPage2.Controls.Add(Me.txtVorname)
        Me.TabPage2.Controls.Add(Me.txtName)
        Me.TabPage2.Controls.Add(Me.txtAnrede)
        Me.TabPage2.Controls.Add(Me.txtSuchschluessel)
        Me.TabPage2.Controls.Add(Me.btnClose1)
        Me.TabPage2.Controls.Add(Me.btnDelete1)
        Me.TabPage2.Controls.Add(Me.btnNeu1)
        Me.TabPage2.Controls.Add(Me.btnCopy2)
        Me.TabPage2.Controls.Add(Me.Label41)
        Me.TabPage2.Controls.Add(Me.Label42)
        Me.TabPage2.Controls.Add(Me.Label40)
        Me.TabPage2.Controls.Add(Me.umeAHVN)
        Me.TabPage2.Controls.Add(Me.umeAHV)
        Me.TabPage2.Controls.Add(Me.umeAHVFN)
        Me.TabPage2.Controls.Add(Me.umeAHVF)
        Me.TabPage2.Controls.Add(Me.lbSTE)
        Me.TabPage2.Controls.Add(Me.Panel4)
        Me.TabPage2.Controls.Add(Me.Label36)
        Me.TabPage2.Controls.Add(Me.Label33)
        Me.TabPage2.Controls.Add(Me.Label32)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Controls.Add(Me.Label26)
        Me.TabPage2.Controls.Add(Me.Label27)
        Me.TabPage2.Controls.Add(Me.Label28)
        Me.TabPage2.Controls.Add(Me.Label29)
        Me.TabPage2.Controls.Add(Me.Label30)
        Me.TabPage2.Controls.Add(Me.Label35)
        Me.TabPage2.Controls.Add(Me.Label18)
        Me.TabPage2.Controls.Add(Me.Label19)
        Me.TabPage2.Controls.Add(Me.Label20)
        Me.TabPage2.Controls.Add(Me.Label21)
        Me.TabPage2.Controls.Add(Me.Label22)
        Me.TabPage2.Controls.Add(Me.Label23)
        Me.TabPage2.Controls.Add(Me.Label24)
        Me.TabPage2.Controls.Add(Me.Label25)
        Me.TabPage2.Controls.Add(Me.Label17)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.btnTwixTel)
        Me.TabPage2.Controls.Add(Me.btnDrucken)
        Me.TabPage2.Controls.Add(Me.btnCopy)
        Me.TabPage2.Controls.Add(Me.btnProBearbeiten)
        Me.TabPage2.Controls.Add(Me.btnProErstellen)
        Me.TabPage2.Controls.Add(Me.btnHomepage)
        Me.TabPage2.Controls.Add(Me.btnEmail4)
        Me.TabPage2.Controls.Add(Me.btnEmail3)
        Me.TabPage2.Controls.Add(Me.btnEmail2)
        Me.TabPage2.Controls.Add(Me.btnEmail1)
        Me.TabPage2.Controls.Add(Me.btnLast1)
        Me.TabPage2.Controls.Add(Me.btnFirst1)
        Me.TabPage2.Controls.Add(Me.btnPrev1)
        Me.TabPage2.Controls.Add(Me.btnNext1)
        Me.TabPage2.Controls.Add(Me.btnAdresse)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(1068, 533)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = " Detail "
        '
        'btnvCard
        '
        Me.btnvCard.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnvCard.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnvCard.ForeColor = System.Drawing.SystemColors.Control
        Me.btnvCard.Image = CType(resources.GetObject("btnvCard.Image"), System.Drawing.Image)
        Me.btnvCard.Location = New System.Drawing.Point(527, 8)
        Me.btnvCard.Name = "btnvCard"
        Me.btnvCard.Size = New System.Drawing.Size(25, 25)
        Me.btnvCard.TabIndex = 216
        Me.ToolTip2.SetToolTip(Me.btnvCard, "Adresse aus vCard einfügen")
        '
        'cbAdresseGesperrt
        '
        Me.cbAdresseGesperrt.Location = New System.Drawing.Point(811, 33)
        Me.cbAdresseGesperrt.Name = "cbAdresseGesperrt"
        Me.cbAdresseGesperrt.Size = New System.Drawing.Size(120, 20)
        Me.cbAdresseGesperrt.TabIndex = 47
        Me.cbAdresseGesperrt.Text = "Adresse sperren"
        Me.cbAdresseGesperrt.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lbUID
        '
        Me.lbUID.AutoSize = True
        Me.lbUID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbUID.ForeColor = System.Drawing.Color.Brown
        Me.lbUID.Location = New System.Drawing.Point(807, 155)
        Me.lbUID.Name = "lbUID"
        Me.lbUID.Size = New System.Drawing.Size(135, 15)
        Me.lbUID.TabIndex = 215
        Me.lbUID.Text = "Formatierung falsch"
        Me.lbUID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbUID.Visible = False
        '
        'txtUID
        '
        Me.txtUID.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtUID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtUID.Location = New System.Drawing.Point(602, 153)
        Me.txtUID.MaxLength = 30
        Me.txtUID.Name = "txtUID"
        Me.txtUID.Size = New System.Drawing.Size(191, 19)
        Me.txtUID.TabIndex = 30
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(480, 153)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(96, 20)
        Me.Label44.TabIndex = 214
        Me.Label44.Text = "UID-Nummer"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'umeGebDatF
        '
        Me.umeGebDatF.Location = New System.Drawing.Point(112, 505)
        Me.umeGebDatF.Name = "umeGebDatF"
        Me.umeGebDatF.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.umeGebDatF.Size = New System.Drawing.Size(88, 19)
        Me.umeGebDatF.TabIndex = 44
        Me.umeGebDatF.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'umeGebDat
        '
        Me.umeGebDat.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Standard
        Me.umeGebDat.Location = New System.Drawing.Point(602, 129)
        Me.umeGebDat.Name = "umeGebDat"
        Me.umeGebDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.umeGebDat.Size = New System.Drawing.Size(88, 19)
        Me.umeGebDat.TabIndex = 29
        Me.umeGebDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(149, 224)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(10, 20)
        Me.Label43.TabIndex = 212
        Me.Label43.Text = "-"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAnsprechpersonen
        '
        Me.btnAnsprechpersonen.AccessibleDescription = ""
        Me.btnAnsprechpersonen.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAnsprechpersonen.Enabled = False
        Me.btnAnsprechpersonen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnsprechpersonen.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAnsprechpersonen.Image = CType(resources.GetObject("btnAnsprechpersonen.Image"), System.Drawing.Image)
        Me.btnAnsprechpersonen.Location = New System.Drawing.Point(382, 151)
        Me.btnAnsprechpersonen.Name = "btnAnsprechpersonen"
        Me.btnAnsprechpersonen.Size = New System.Drawing.Size(25, 25)
        Me.btnAnsprechpersonen.TabIndex = 7
        Me.ToolTip2.SetToolTip(Me.btnAnsprechpersonen, "Ansprechpersonen hinzufügen/bearbeiten")
        '
        'txtFVorname
        '
        Me.txtFVorname.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtFVorname.Location = New System.Drawing.Point(112, 481)
        Me.txtFVorname.MaxLength = 30
        Me.txtFVorname.Name = "txtFVorname"
        Me.txtFVorname.Size = New System.Drawing.Size(264, 19)
        Me.txtFVorname.TabIndex = 43
        '
        'txtFName
        '
        Me.txtFName.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtFName.Location = New System.Drawing.Point(112, 457)
        Me.txtFName.MaxLength = 30
        Me.txtFName.Name = "txtFName"
        Me.txtFName.Size = New System.Drawing.Size(264, 19)
        Me.txtFName.TabIndex = 42
        '
        'cbAnschrift
        '
        Me.cbAnschrift.Location = New System.Drawing.Point(112, 438)
        Me.cbAnschrift.Name = "cbAnschrift"
        Me.cbAnschrift.Size = New System.Drawing.Size(237, 20)
        Me.cbAnschrift.TabIndex = 41
        Me.cbAnschrift.Text = "für Anschrift verwenden"
        Me.cbAnschrift.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbSprache
        '
        Me.cmbSprache.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbSprache.LimitToList = True
        Me.cmbSprache.Location = New System.Drawing.Point(602, 201)
        Me.cmbSprache.MaxLength = 30
        Me.cmbSprache.Name = "cmbSprache"
        Me.cmbSprache.Size = New System.Drawing.Size(104, 19)
        Me.cmbSprache.TabIndex = 33
        Me.cmbSprache.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'KnopfSesamAdr
        '
        Me.KnopfSesamAdr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KnopfSesamAdr.ForeColor = System.Drawing.SystemColors.Control
        Me.KnopfSesamAdr.Image = CType(resources.GetObject("KnopfSesamAdr.Image"), System.Drawing.Image)
        Me.KnopfSesamAdr.Location = New System.Drawing.Point(915, 198)
        Me.KnopfSesamAdr.Name = "KnopfSesamAdr"
        Me.KnopfSesamAdr.Size = New System.Drawing.Size(25, 25)
        Me.KnopfSesamAdr.TabIndex = 35
        Me.ToolTip2.SetToolTip(Me.KnopfSesamAdr, "AdressenID Buchhaltung")
        '
        'txtBemerkung4
        '
        Me.txtBemerkung4.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBemerkung4.Location = New System.Drawing.Point(602, 297)
        Me.txtBemerkung4.MaxLength = 50
        Me.txtBemerkung4.Name = "txtBemerkung4"
        Me.txtBemerkung4.Size = New System.Drawing.Size(309, 19)
        Me.txtBemerkung4.TabIndex = 39
        '
        'txtBemerkung3
        '
        Me.txtBemerkung3.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBemerkung3.Location = New System.Drawing.Point(602, 273)
        Me.txtBemerkung3.MaxLength = 50
        Me.txtBemerkung3.Name = "txtBemerkung3"
        Me.txtBemerkung3.Size = New System.Drawing.Size(309, 19)
        Me.txtBemerkung3.TabIndex = 38
        '
        'txtBemerkung2
        '
        Me.txtBemerkung2.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBemerkung2.Location = New System.Drawing.Point(602, 249)
        Me.txtBemerkung2.MaxLength = 50
        Me.txtBemerkung2.Name = "txtBemerkung2"
        Me.txtBemerkung2.Size = New System.Drawing.Size(309, 19)
        Me.txtBemerkung2.TabIndex = 37
        '
        'txtBemerkung1
        '
        Me.txtBemerkung1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBemerkung1.Location = New System.Drawing.Point(602, 225)
        Me.txtBemerkung1.MaxLength = 50
        Me.txtBemerkung1.Name = "txtBemerkung1"
        Me.txtBemerkung1.Size = New System.Drawing.Size(309, 19)
        Me.txtBemerkung1.TabIndex = 36
        '
        'txtFAdressId
        '
        Me.txtFAdressId.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtFAdressId.Location = New System.Drawing.Point(811, 201)
        Me.txtFAdressId.MaxLength = 13
        Me.txtFAdressId.Name = "txtFAdressId"
        Me.txtFAdressId.Size = New System.Drawing.Size(100, 19)
        Me.txtFAdressId.TabIndex = 34
        '
        'txtTel4
        '
        Me.txtTel4.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtTel4.Location = New System.Drawing.Point(626, 105)
        Me.txtTel4.MaxLength = 20
        Me.txtTel4.Name = "txtTel4"
        Me.txtTel4.Size = New System.Drawing.Size(136, 19)
        Me.txtTel4.TabIndex = 28
        '
        'txtTel4B
        '
        Me.txtTel4B.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtTel4B.Location = New System.Drawing.Point(602, 105)
        Me.txtTel4B.MaxLength = 1
        Me.txtTel4B.Name = "txtTel4B"
        Me.txtTel4B.Size = New System.Drawing.Size(21, 19)
        Me.txtTel4B.TabIndex = 27
        '
        'txtTel3
        '
        Me.txtTel3.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtTel3.Location = New System.Drawing.Point(626, 81)
        Me.txtTel3.MaxLength = 20
        Me.txtTel3.Name = "txtTel3"
        Me.txtTel3.Size = New System.Drawing.Size(136, 19)
        Me.txtTel3.TabIndex = 26
        '
        'txtTel3B
        '
        Me.txtTel3B.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtTel3B.Location = New System.Drawing.Point(602, 81)
        Me.txtTel3B.MaxLength = 1
        Me.txtTel3B.Name = "txtTel3B"
        Me.txtTel3B.Size = New System.Drawing.Size(21, 19)
        Me.txtTel3B.TabIndex = 25
        '
        'txtTel2
        '
        Me.txtTel2.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtTel2.Location = New System.Drawing.Point(626, 57)
        Me.txtTel2.MaxLength = 20
        Me.txtTel2.Name = "txtTel2"
        Me.txtTel2.Size = New System.Drawing.Size(136, 19)
        Me.txtTel2.TabIndex = 24
        '
        'txtTel2B
        '
        Me.txtTel2B.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtTel2B.Location = New System.Drawing.Point(602, 57)
        Me.txtTel2B.MaxLength = 1
        Me.txtTel2B.Name = "txtTel2B"
        Me.txtTel2B.Size = New System.Drawing.Size(21, 19)
        Me.txtTel2B.TabIndex = 23
        '
        'txtTel1
        '
        Me.txtTel1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtTel1.Location = New System.Drawing.Point(626, 33)
        Me.txtTel1.MaxLength = 20
        Me.txtTel1.Name = "txtTel1"
        Me.txtTel1.Size = New System.Drawing.Size(136, 19)
        Me.txtTel1.TabIndex = 22
        '
        'txtTel1B
        '
        Me.txtTel1B.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtTel1B.Location = New System.Drawing.Point(602, 33)
        Me.txtTel1B.MaxLength = 1
        Me.txtTel1B.Name = "txtTel1B"
        Me.txtTel1B.Size = New System.Drawing.Size(21, 19)
        Me.txtTel1B.TabIndex = 21
        '
        'txtHomepage
        '
        Me.txtHomepage.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtHomepage.Location = New System.Drawing.Point(112, 417)
        Me.txtHomepage.MaxLength = 100
        Me.txtHomepage.Name = "txtHomepage"
        Me.txtHomepage.Size = New System.Drawing.Size(320, 19)
        Me.txtHomepage.TabIndex = 20
        '
        'txtEmail4
        '
        Me.txtEmail4.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtEmail4.Location = New System.Drawing.Point(112, 393)
        Me.txtEmail4.MaxLength = 100
        Me.txtEmail4.Name = "txtEmail4"
        Me.txtEmail4.Size = New System.Drawing.Size(320, 19)
        Me.txtEmail4.TabIndex = 19
        '
        'txtEmail3
        '
        Me.txtEmail3.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtEmail3.Location = New System.Drawing.Point(112, 369)
        Me.txtEmail3.MaxLength = 100
        Me.txtEmail3.Name = "txtEmail3"
        Me.txtEmail3.Size = New System.Drawing.Size(320, 19)
        Me.txtEmail3.TabIndex = 18
        '
        'txtEmail2
        '
        Me.txtEmail2.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtEmail2.Location = New System.Drawing.Point(112, 345)
        Me.txtEmail2.MaxLength = 100
        Me.txtEmail2.Name = "txtEmail2"
        Me.txtEmail2.Size = New System.Drawing.Size(320, 19)
        Me.txtEmail2.TabIndex = 17
        '
        'txtEmail1
        '
        Me.txtEmail1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtEmail1.Location = New System.Drawing.Point(112, 321)
        Me.txtEmail1.MaxLength = 100
        Me.txtEmail1.Name = "txtEmail1"
        Me.txtEmail1.Size = New System.Drawing.Size(320, 19)
        Me.txtEmail1.TabIndex = 16
        '
        'txtKurzadresse
        '
        Me.txtKurzadresse.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtKurzadresse.Location = New System.Drawing.Point(112, 297)
        Me.txtKurzadresse.MaxLength = 30
        Me.txtKurzadresse.Name = "txtKurzadresse"
        Me.txtKurzadresse.Size = New System.Drawing.Size(264, 19)
        Me.txtKurzadresse.TabIndex = 15
        '
        'txtBriefanrede2
        '
        Me.txtBriefanrede2.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBriefanrede2.Location = New System.Drawing.Point(112, 273)
        Me.txtBriefanrede2.MaxLength = 50
        Me.txtBriefanrede2.Name = "txtBriefanrede2"
        Me.txtBriefanrede2.Size = New System.Drawing.Size(320, 19)
        Me.txtBriefanrede2.TabIndex = 14
        '
        'txtBriefanrede1
        '
        Me.txtBriefanrede1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBriefanrede1.Location = New System.Drawing.Point(112, 249)
        Me.txtBriefanrede1.MaxLength = 50
        Me.txtBriefanrede1.Name = "txtBriefanrede1"
        Me.txtBriefanrede1.Size = New System.Drawing.Size(320, 19)
        Me.txtBriefanrede1.TabIndex = 13
        '
        'txtOrt
        '
        Me.txtOrt.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtOrt.Location = New System.Drawing.Point(233, 225)
        Me.txtOrt.MaxLength = 40
        Me.txtOrt.Name = "txtOrt"
        Me.txtOrt.Size = New System.Drawing.Size(199, 19)
        Me.txtOrt.TabIndex = 12
        '
        'txtPLZ
        '
        Me.txtPLZ.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtPLZ.Location = New System.Drawing.Point(162, 225)
        Me.txtPLZ.MaxLength = 10
        Me.txtPLZ.Name = "txtPLZ"
        Me.txtPLZ.Size = New System.Drawing.Size(65, 19)
        Me.txtPLZ.TabIndex = 11
        '
        'txtLand
        '
        Me.txtLand.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtLand.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLand.Location = New System.Drawing.Point(112, 225)
        Me.txtLand.MaxLength = 3
        Me.txtLand.Name = "txtLand"
        Me.txtLand.Size = New System.Drawing.Size(34, 19)
        Me.txtLand.TabIndex = 10
        '
        'txtPostfach
        '
        Me.txtPostfach.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtPostfach.Location = New System.Drawing.Point(112, 201)
        Me.txtPostfach.MaxLength = 20
        Me.txtPostfach.Name = "txtPostfach"
        Me.txtPostfach.Size = New System.Drawing.Size(160, 19)
        Me.txtPostfach.TabIndex = 9
        '
        'txtStrasse
        '
        Me.txtStrasse.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtStrasse.Location = New System.Drawing.Point(112, 177)
        Me.txtStrasse.MaxLength = 30
        Me.txtStrasse.Name = "txtStrasse"
        Me.txtStrasse.Size = New System.Drawing.Size(264, 19)
        Me.txtStrasse.TabIndex = 8
        '
        'txtZusatz2
        '
        Me.txtZusatz2.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusatz2.Location = New System.Drawing.Point(112, 153)
        Me.txtZusatz2.MaxLength = 30
        Me.txtZusatz2.Name = "txtZusatz2"
        Me.txtZusatz2.Size = New System.Drawing.Size(264, 19)
        Me.txtZusatz2.TabIndex = 6
        '
        'txtZusatz1
        '
        Me.txtZusatz1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusatz1.Location = New System.Drawing.Point(112, 129)
        Me.txtZusatz1.MaxLength = 30
        Me.txtZusatz1.Name = "txtZusatz1"
        Me.txtZusatz1.Size = New System.Drawing.Size(264, 19)
        Me.txtZusatz1.TabIndex = 5
        '
        'txtVorname
        '
        Me.txtVorname.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtVorname.Location = New System.Drawing.Point(112, 105)
        Me.txtVorname.MaxLength = 30
        Me.txtVorname.Name = "txtVorname"
        Me.txtVorname.Size = New System.Drawing.Size(264, 19)
        Me.txtVorname.TabIndex = 4
        '
        'txtName
        '
        Me.txtName.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtName.Location = New System.Drawing.Point(112, 81)
        Me.txtName.MaxLength = 30
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(264, 19)
        Me.txtName.TabIndex = 3
        '
        'txtAnrede
        '
        Me.txtAnrede.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtAnrede.Location = New System.Drawing.Point(112, 57)
        Me.txtAnrede.MaxLength = 30
        Me.txtAnrede.Name = "txtAnrede"
        Me.txtAnrede.Size = New System.Drawing.Size(264, 19)
        Me.txtAnrede.TabIndex = 2
        '
        'txtSuchschluessel
        '
        Me.txtSuchschluessel.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtSuchschluessel.Location = New System.Drawing.Point(112, 33)
        Me.txtSuchschluessel.MaxLength = 50
        Me.txtSuchschluessel.Name = "txtSuchschluessel"
        Me.txtSuchschluessel.Size = New System.Drawing.Size(320, 19)
        Me.txtSuchschluessel.TabIndex = 1
        '
        'btnClose1
        '
        Me.btnClose1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnClose1.Location = New System.Drawing.Point(274, 6)
        Me.btnClose1.Name = "btnClose1"
        Me.btnClose1.Size = New System.Drawing.Size(75, 23)
        Me.btnClose1.TabIndex = 50
        Me.btnClose1.Text = "&Schliessen"
        Me.btnClose1.UseAppStyling = False
        Me.btnClose1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDelete1
        '
        Me.btnDelete1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnDelete1.Location = New System.Drawing.Point(193, 6)
        Me.btnDelete1.Name = "btnDelete1"
        Me.btnDelete1.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete1.TabIndex = 49
        Me.btnDelete1.Text = "&Löschen"
        Me.btnDelete1.UseAppStyling = False
        Me.btnDelete1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeu1
        '
        Me.btnNeu1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnNeu1.Location = New System.Drawing.Point(112, 6)
        Me.btnNeu1.Name = "btnNeu1"
        Me.btnNeu1.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu1.TabIndex = 48
        Me.btnNeu1.Text = "&Neu"
        Me.btnNeu1.UseAppStyling = False
        Me.btnNeu1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnCopy2
        '
        Me.btnCopy2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCopy2.ForeColor = System.Drawing.SystemColors.Control
        Me.btnCopy2.Image = CType(resources.GetObject("btnCopy2.Image"), System.Drawing.Image)
        Me.btnCopy2.Location = New System.Drawing.Point(437, 6)
        Me.btnCopy2.Name = "btnCopy2"
        Me.btnCopy2.Size = New System.Drawing.Size(25, 25)
        Me.btnCopy2.TabIndex = 54
        Me.ToolTip2.SetToolTip(Me.btnCopy2, "Adresse als neue Adresse (Z) abspeichern")
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(206, 504)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(122, 20)
        Me.Label41.TabIndex = 193
        Me.Label41.Text = "Sozialversicherungsnr."
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(480, 505)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(64, 20)
        Me.Label42.TabIndex = 192
        Me.Label42.Text = "AHV-Nr."
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(480, 177)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(122, 20)
        Me.Label40.TabIndex = 189
        Me.Label40.Text = "Versicherten-Nr."
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'umeAHVN
        '
        Me.umeAHVN.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[String]
        Me.umeAHVN.InputMask = "nnn.nnnn.nnnn.nn"
        Me.umeAHVN.Location = New System.Drawing.Point(602, 177)
        Me.umeAHVN.Name = "umeAHVN"
        Me.umeAHVN.NonAutoSizeHeight = 20
        Me.umeAHVN.Size = New System.Drawing.Size(100, 20)
        Me.umeAHVN.TabIndex = 31
        Me.umeAHVN.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        Me.umeAHVN.Text = "..."
        '
        'umeAHV
        '
        Me.umeAHV.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[String]
        Me.umeAHV.InputMask = "nnn.nn.nnn.nnn"
        Me.umeAHV.Location = New System.Drawing.Point(811, 175)
        Me.umeAHV.Name = "umeAHV"
        Me.umeAHV.NonAutoSizeHeight = 20
        Me.umeAHV.Size = New System.Drawing.Size(100, 20)
        Me.umeAHV.TabIndex = 32
        Me.umeAHV.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        Me.umeAHV.Text = "..."
        '
        'umeAHVFN
        '
        Me.umeAHVFN.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[String]
        Me.umeAHVFN.InputMask = "nnn.nnnn.nnnn.nn"
        Me.umeAHVFN.Location = New System.Drawing.Point(332, 505)
        Me.umeAHVFN.Name = "umeAHVFN"
        Me.umeAHVFN.NonAutoSizeHeight = 20
        Me.umeAHVFN.Size = New System.Drawing.Size(100, 20)
        Me.umeAHVFN.TabIndex = 45
        Me.umeAHVFN.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        Me.umeAHVFN.Text = "..."
        '
        'umeAHVF
        '
        Me.umeAHVF.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[String]
        Me.umeAHVF.InputMask = "nnn.nn.nnn.nnn"
        Me.umeAHVF.Location = New System.Drawing.Point(602, 505)
        Me.umeAHVF.Name = "umeAHVF"
        Me.umeAHVF.NonAutoSizeHeight = 20
        Me.umeAHVF.Size = New System.Drawing.Size(100, 20)
        Me.umeAHVF.TabIndex = 46
        Me.umeAHVF.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        Me.umeAHVF.Text = "..."
        '
        'lbSTE
        '
        Me.lbSTE.AutoSize = True
        Me.lbSTE.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSTE.ForeColor = System.Drawing.Color.SteelBlue
        Me.lbSTE.Location = New System.Drawing.Point(440, 34)
        Me.lbSTE.Name = "lbSTE"
        Me.lbSTE.Size = New System.Drawing.Size(38, 17)
        Me.lbSTE.TabIndex = 184
        Me.lbSTE.Text = "STE"
        Me.lbSTE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbSTE.Visible = False
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.lbAdressgruppen)
        Me.Panel4.Location = New System.Drawing.Point(602, 320)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(288, 176)
        Me.Panel4.TabIndex = 179
        '
        'lbAdressgruppen
        '
        Me.lbAdressgruppen.BackColor = System.Drawing.SystemColors.Control
        Me.lbAdressgruppen.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lbAdressgruppen.Location = New System.Drawing.Point(8, 8)
        Me.lbAdressgruppen.Name = "lbAdressgruppen"
        Me.lbAdressgruppen.Size = New System.Drawing.Size(272, 156)
        Me.lbAdressgruppen.TabIndex = 132
        Me.lbAdressgruppen.TabStop = False
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(8, 416)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(96, 20)
        Me.Label36.TabIndex = 133
        Me.Label36.Text = "Homepage"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(480, 320)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(96, 20)
        Me.Label33.TabIndex = 107
        Me.Label33.Text = "Adressgruppen"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(8, 504)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(96, 20)
        Me.Label32.TabIndex = 106
        Me.Label32.Text = "Geburtstag"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 456)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 20)
        Me.Label7.TabIndex = 105
        Me.Label7.Text = "Name"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 438)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 20)
        Me.Label8.TabIndex = 104
        Me.Label8.Text = "Angaben Partner"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(480, 200)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 20)
        Me.Label9.TabIndex = 103
        Me.Label9.Text = "Sprache"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 480)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(96, 20)
        Me.Label10.TabIndex = 102
        Me.Label10.Text = "Vorname"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(480, 272)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 20)
        Me.Label11.TabIndex = 101
        Me.Label11.Text = "Bemerkung 3"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(480, 296)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(96, 20)
        Me.Label13.TabIndex = 100
        Me.Label13.Text = "Bemerkung 4"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(480, 248)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(96, 20)
        Me.Label26.TabIndex = 99
        Me.Label26.Text = "Bemerkung 2"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(480, 224)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(96, 20)
        Me.Label27.TabIndex = 98
        Me.Label27.Text = "Bemerkung 1"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(720, 200)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(85, 20)
        Me.Label28.TabIndex = 97
        Me.Label28.Text = "Adress-ID"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(720, 175)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(85, 20)
        Me.Label29.TabIndex = 96
        Me.Label29.Text = "AHV-Nr."
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(480, 128)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(96, 20)
        Me.Label30.TabIndex = 95
        Me.Label30.Text = "Geburtstag"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(480, 32)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(96, 20)
        Me.Label35.TabIndex = 90
        Me.Label35.Text = "Tel. / Fax / Mobile"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(8, 368)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(96, 20)
        Me.Label18.TabIndex = 84
        Me.Label18.Text = "E-Mail 3"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(8, 344)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(96, 20)
        Me.Label19.TabIndex = 83
        Me.Label19.Text = "E-Mail 2"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(8, 320)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(96, 20)
        Me.Label20.TabIndex = 82
        Me.Label20.Text = "E-Mail 1"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(8, 392)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(96, 20)
        Me.Label21.TabIndex = 81
        Me.Label21.Text = "E-Mail 4"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(8, 272)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(96, 20)
        Me.Label22.TabIndex = 80
        Me.Label22.Text = "Briefanrede 2"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(8, 296)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(96, 20)
        Me.Label23.TabIndex = 79
        Me.Label23.Text = "Ihr Zeichen"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(8, 248)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(96, 20)
        Me.Label24.TabIndex = 78
        Me.Label24.Text = "Briefanrede 1"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(8, 224)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(96, 20)
        Me.Label25.TabIndex = 77
        Me.Label25.Text = "Land-PLZ-Ort"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(8, 177)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(96, 20)
        Me.Label17.TabIndex = 76
        Me.Label17.Text = "Strasse"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(8, 153)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(96, 20)
        Me.Label16.TabIndex = 75
        Me.Label16.Text = "Zusatz 2"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(8, 128)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(96, 20)
        Me.Label15.TabIndex = 74
        Me.Label15.Text = "Zusatz 1"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 200)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 20)
        Me.Label6.TabIndex = 50
        Me.Label6.Text = "Postfach"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 80)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 20)
        Me.Label5.TabIndex = 48
        Me.Label5.Text = "Name/Firma"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 20)
        Me.Label4.TabIndex = 43
        Me.Label4.Text = "Vorname"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 56)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(96, 20)
        Me.Label12.TabIndex = 41
        Me.Label12.Text = "Anrede"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 32)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 20)
        Me.Label14.TabIndex = 40
        Me.Label14.Text = "Suchschlüssel"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnTwixTel
        '
        Me.btnTwixTel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTwixTel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTwixTel.ForeColor = System.Drawing.SystemColors.Control
        Me.btnTwixTel.Image = CType(resources.GetObject("btnTwixTel.Image"), System.Drawing.Image)
        Me.btnTwixTel.Location = New System.Drawing.Point(497, 6)
        Me.btnTwixTel.Name = "btnTwixTel"
        Me.btnTwixTel.Size = New System.Drawing.Size(25, 25)
        Me.btnTwixTel.TabIndex = 56
        Me.ToolTip2.SetToolTip(Me.btnTwixTel, "Adresse aus TwixTel einfügen")
        '
        'btnDrucken
        '
        Me.btnDrucken.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDrucken.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDrucken.ForeColor = System.Drawing.SystemColors.Control
        Me.btnDrucken.Image = CType(resources.GetObject("btnDrucken.Image"), System.Drawing.Image)
        Me.btnDrucken.Location = New System.Drawing.Point(467, 6)
        Me.btnDrucken.Name = "btnDrucken"
        Me.btnDrucken.Size = New System.Drawing.Size(25, 25)
        Me.btnDrucken.TabIndex = 55
        Me.ToolTip2.SetToolTip(Me.btnDrucken, "Adressen drucken")
        '
        'btnCopy
        '
        Me.btnCopy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCopy.ForeColor = System.Drawing.SystemColors.Control
        Me.btnCopy.Image = CType(resources.GetObject("btnCopy.Image"), System.Drawing.Image)
        Me.btnCopy.Location = New System.Drawing.Point(410, 6)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(25, 25)
        Me.btnCopy.TabIndex = 53
        Me.ToolTip2.SetToolTip(Me.btnCopy, "Adresse in Zwischenspeicher kopieren")
        '
        'btnProBearbeiten
        '
        Me.btnProBearbeiten.AccessibleDescription = ""
        Me.btnProBearbeiten.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnProBearbeiten.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProBearbeiten.ForeColor = System.Drawing.SystemColors.Control
        Me.btnProBearbeiten.Image = CType(resources.GetObject("btnProBearbeiten.Image"), System.Drawing.Image)
        Me.btnProBearbeiten.Location = New System.Drawing.Point(355, 6)
        Me.btnProBearbeiten.Name = "btnProBearbeiten"
        Me.btnProBearbeiten.Size = New System.Drawing.Size(25, 25)
        Me.btnProBearbeiten.TabIndex = 51
        Me.ToolTip2.SetToolTip(Me.btnProBearbeiten, "Projekt bearbeiten")
        '
        'btnProErstellen
        '
        Me.btnProErstellen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProErstellen.ForeColor = System.Drawing.SystemColors.Control
        Me.btnProErstellen.Image = CType(resources.GetObject("btnProErstellen.Image"), System.Drawing.Image)
        Me.btnProErstellen.Location = New System.Drawing.Point(384, 6)
        Me.btnProErstellen.Name = "btnProErstellen"
        Me.btnProErstellen.Size = New System.Drawing.Size(25, 25)
        Me.btnProErstellen.TabIndex = 52
        Me.ToolTip2.SetToolTip(Me.btnProErstellen, "Projekt erstellen")
        '
        'btnHomepage
        '
        Me.btnHomepage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHomepage.ForeColor = System.Drawing.SystemColors.Control
        Me.btnHomepage.Image = CType(resources.GetObject("btnHomepage.Image"), System.Drawing.Image)
        Me.btnHomepage.Location = New System.Drawing.Point(437, 414)
        Me.btnHomepage.Name = "btnHomepage"
        Me.btnHomepage.Size = New System.Drawing.Size(25, 25)
        Me.btnHomepage.TabIndex = 64
        Me.ToolTip2.SetToolTip(Me.btnHomepage, "Homepage aufrufen")
        '
        'btnEmail4
        '
        Me.btnEmail4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEmail4.ForeColor = System.Drawing.SystemColors.Control
        Me.btnEmail4.Image = CType(resources.GetObject("btnEmail4.Image"), System.Drawing.Image)
        Me.btnEmail4.Location = New System.Drawing.Point(437, 390)
        Me.btnEmail4.Name = "btnEmail4"
        Me.btnEmail4.Size = New System.Drawing.Size(25, 25)
        Me.btnEmail4.TabIndex = 63
        Me.ToolTip2.SetToolTip(Me.btnEmail4, "E-Mail schreiben")
        '
        'btnEmail3
        '
        Me.btnEmail3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEmail3.ForeColor = System.Drawing.SystemColors.Control
        Me.btnEmail3.Image = CType(resources.GetObject("btnEmail3.Image"), System.Drawing.Image)
        Me.btnEmail3.Location = New System.Drawing.Point(437, 366)
        Me.btnEmail3.Name = "btnEmail3"
        Me.btnEmail3.Size = New System.Drawing.Size(25, 25)
        Me.btnEmail3.TabIndex = 62
        Me.ToolTip2.SetToolTip(Me.btnEmail3, "E-Mail schreiben")
        '
        'btnEmail2
        '
        Me.btnEmail2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEmail2.ForeColor = System.Drawing.SystemColors.Control
        Me.btnEmail2.Image = CType(resources.GetObject("btnEmail2.Image"), System.Drawing.Image)
        Me.btnEmail2.Location = New System.Drawing.Point(437, 342)
        Me.btnEmail2.Name = "btnEmail2"
        Me.btnEmail2.Size = New System.Drawing.Size(25, 25)
        Me.btnEmail2.TabIndex = 61
        Me.ToolTip2.SetToolTip(Me.btnEmail2, "E-Mail schreiben")
        '
        'btnEmail1
        '
        Me.btnEmail1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEmail1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnEmail1.Image = CType(resources.GetObject("btnEmail1.Image"), System.Drawing.Image)
        Me.btnEmail1.Location = New System.Drawing.Point(437, 318)
        Me.btnEmail1.Name = "btnEmail1"
        Me.btnEmail1.Size = New System.Drawing.Size(25, 25)
        Me.btnEmail1.TabIndex = 60
        Me.ToolTip2.SetToolTip(Me.btnEmail1, "E-Mail schreiben")
        '
        'btnLast1
        '
        Me.btnLast1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLast1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnLast1.Image = CType(resources.GetObject("btnLast1.Image"), System.Drawing.Image)
        Me.btnLast1.Location = New System.Drawing.Point(82, 4)
        Me.btnLast1.Name = "btnLast1"
        Me.btnLast1.Size = New System.Drawing.Size(25, 25)
        Me.btnLast1.TabIndex = 60
        Me.ToolTip2.SetToolTip(Me.btnLast1, "letzte Adresse")
        '
        'btnFirst1
        '
        Me.btnFirst1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFirst1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnFirst1.Image = CType(resources.GetObject("btnFirst1.Image"), System.Drawing.Image)
        Me.btnFirst1.Location = New System.Drawing.Point(4, 4)
        Me.btnFirst1.Name = "btnFirst1"
        Me.btnFirst1.Size = New System.Drawing.Size(25, 25)
        Me.btnFirst1.TabIndex = 57
        Me.ToolTip2.SetToolTip(Me.btnFirst1, "erste Adresse")
        '
        'btnPrev1
        '
        Me.btnPrev1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrev1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnPrev1.Image = CType(resources.GetObject("btnPrev1.Image"), System.Drawing.Image)
        Me.btnPrev1.Location = New System.Drawing.Point(30, 4)
        Me.btnPrev1.Name = "btnPrev1"
        Me.btnPrev1.Size = New System.Drawing.Size(25, 25)
        Me.btnPrev1.TabIndex = 58
        Me.ToolTip2.SetToolTip(Me.btnPrev1, "vorherige Adresse")
        '
        'btnNext1
        '
        Me.btnNext1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnNext1.Image = CType(resources.GetObject("btnNext1.Image"), System.Drawing.Image)
        Me.btnNext1.Location = New System.Drawing.Point(56, 4)
        Me.btnNext1.Name = "btnNext1"
        Me.btnNext1.Size = New System.Drawing.Size(25, 25)
        Me.btnNext1.TabIndex = 59
        Me.ToolTip2.SetToolTip(Me.btnNext1, "nächste Adresse")
        '
        'btnAdresse
        '
        Me.btnAdresse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdresse.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAdresse.Image = CType(resources.GetObject("btnAdresse.Image"), System.Drawing.Image)
        Me.btnAdresse.Location = New System.Drawing.Point(889, 318)
        Me.btnAdresse.Name = "btnAdresse"
        Me.btnAdresse.Size = New System.Drawing.Size(25, 25)
        Me.btnAdresse.TabIndex = 40
        Me.ToolTip2.SetToolTip(Me.btnAdresse, "Adressgruppen einfügen")
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.txtZusN20)
        Me.TabPage3.Controls.Add(Me.txtZus20)
        Me.TabPage3.Controls.Add(Me.txtZusN19)
        Me.TabPage3.Controls.Add(Me.txtZus19)
        Me.TabPage3.Controls.Add(Me.txtZusN18)
        Me.TabPage3.Controls.Add(Me.txtZus18)
        Me.TabPage3.Controls.Add(Me.txtZusN17)
        Me.TabPage3.Controls.Add(Me.txtZus17)
        Me.TabPage3.Controls.Add(Me.txtZusN16)
        Me.TabPage3.Controls.Add(Me.txtZus16)
        Me.TabPage3.Controls.Add(Me.txtZusN15)
        Me.TabPage3.Controls.Add(Me.txtZus15)
        Me.TabPage3.Controls.Add(Me.txtZusN14)
        Me.TabPage3.Controls.Add(Me.txtZus14)
        Me.TabPage3.Controls.Add(Me.txtZusN13)
        Me.TabPage3.Controls.Add(Me.txtZus13)
        Me.TabPage3.Controls.Add(Me.txtZusN12)
        Me.TabPage3.Controls.Add(Me.txtZus12)
        Me.TabPage3.Controls.Add(Me.txtZusN11)
        Me.TabPage3.Controls.Add(Me.txtZus11)
        Me.TabPage3.Controls.Add(Me.txtZusN10)
        Me.TabPage3.Controls.Add(Me.txtZus10)
        Me.TabPage3.Controls.Add(Me.txtZusN9)
        Me.TabPage3.Controls.Add(Me.txtZus9)
        Me.TabPage3.Controls.Add(Me.txtZusN8)
        Me.TabPage3.Controls.Add(Me.txtZus8)
        Me.TabPage3.Controls.Add(Me.txtZusN7)
        Me.TabPage3.Controls.Add(Me.txtZus7)
        Me.TabPage3.Controls.Add(Me.txtZusN6)
        Me.TabPage3.Controls.Add(Me.txtZus6)
        Me.TabPage3.Controls.Add(Me.txtZusN5)
        Me.TabPage3.Controls.Add(Me.txtZus5)
        Me.TabPage3.Controls.Add(Me.txtZusN4)
        Me.TabPage3.Controls.Add(Me.txtZus4)
        Me.TabPage3.Controls.Add(Me.txtZusN3)
        Me.TabPage3.Controls.Add(Me.txtZus3)
        Me.TabPage3.Controls.Add(Me.txtZusN2)
        Me.TabPage3.Controls.Add(Me.txtZus2)
        Me.TabPage3.Controls.Add(Me.txtZusN1)
        Me.TabPage3.Controls.Add(Me.txtZus1)
        Me.TabPage3.Controls.Add(Me.btnZusatzfelderDefinieren)
        Me.TabPage3.Controls.Add(Me.btnClose2)
        Me.TabPage3.Controls.Add(Me.btnDelete2)
        Me.TabPage3.Controls.Add(Me.btnSpeichern2)
        Me.TabPage3.Controls.Add(Me.lblZusatz20)
        Me.TabPage3.Controls.Add(Me.lblZusatz19)
        Me.TabPage3.Controls.Add(Me.lblZusatz18)
        Me.TabPage3.Controls.Add(Me.lblZusatz17)
        Me.TabPage3.Controls.Add(Me.lblZusatz16)
        Me.TabPage3.Controls.Add(Me.lblZusatz15)
        Me.TabPage3.Controls.Add(Me.lblZusatz14)
        Me.TabPage3.Controls.Add(Me.lblZusatz13)
        Me.TabPage3.Controls.Add(Me.lblZusatz12)
        Me.TabPage3.Controls.Add(Me.lblZusatz11)
        Me.TabPage3.Controls.Add(Me.lblZusatz10)
        Me.TabPage3.Controls.Add(Me.lblZusatz9)
        Me.TabPage3.Controls.Add(Me.lblZusatz8)
        Me.TabPage3.Controls.Add(Me.lblZusatz7)
        Me.TabPage3.Controls.Add(Me.lblZusatz6)
        Me.TabPage3.Controls.Add(Me.lblZusatz5)
        Me.TabPage3.Controls.Add(Me.lblZusatz4)
        Me.TabPage3.Controls.Add(Me.lblZusatz3)
        Me.TabPage3.Controls.Add(Me.lblZusatz2)
        Me.TabPage3.Controls.Add(Me.lblZusatz1)
        Me.TabPage3.Controls.Add(Me.lblSuchschluessel2)
        Me.TabPage3.Controls.Add(Me.Label37)
        Me.TabPage3.Controls.Add(Me.btnLast2)
        Me.TabPage3.Controls.Add(Me.btnFirst2)
        Me.TabPage3.Controls.Add(Me.btnPrev2)
        Me.TabPage3.Controls.Add(Me.btnNext2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(1068, 533)
        Me.TabPage3.TabIndex = 3
        Me.TabPage3.Text = " Zusatz "
        '
        'txtZusN20
        '
        Me.txtZusN20.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusN20.Location = New System.Drawing.Point(680, 528)
        Me.txtZusN20.MaxLength = 50
        Me.txtZusN20.Name = "txtZusN20"
        Me.txtZusN20.Size = New System.Drawing.Size(144, 19)
        Me.txtZusN20.TabIndex = 40
        '
        'txtZus20
        '
        Me.txtZus20.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZus20.Location = New System.Drawing.Point(216, 528)
        Me.txtZus20.MaxLength = 50
        Me.txtZus20.Name = "txtZus20"
        Me.txtZus20.Size = New System.Drawing.Size(440, 19)
        Me.txtZus20.TabIndex = 39
        '
        'txtZusN19
        '
        Me.txtZusN19.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusN19.Location = New System.Drawing.Point(680, 503)
        Me.txtZusN19.MaxLength = 50
        Me.txtZusN19.Name = "txtZusN19"
        Me.txtZusN19.Size = New System.Drawing.Size(144, 19)
        Me.txtZusN19.TabIndex = 38
        '
        'txtZus19
        '
        Me.txtZus19.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZus19.Location = New System.Drawing.Point(216, 503)
        Me.txtZus19.MaxLength = 50
        Me.txtZus19.Name = "txtZus19"
        Me.txtZus19.Size = New System.Drawing.Size(440, 19)
        Me.txtZus19.TabIndex = 37
        '
        'txtZusN18
        '
        Me.txtZusN18.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusN18.Location = New System.Drawing.Point(680, 479)
        Me.txtZusN18.MaxLength = 50
        Me.txtZusN18.Name = "txtZusN18"
        Me.txtZusN18.Size = New System.Drawing.Size(144, 19)
        Me.txtZusN18.TabIndex = 36
        '
        'txtZus18
        '
        Me.txtZus18.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZus18.Location = New System.Drawing.Point(216, 479)
        Me.txtZus18.MaxLength = 50
        Me.txtZus18.Name = "txtZus18"
        Me.txtZus18.Size = New System.Drawing.Size(440, 19)
        Me.txtZus18.TabIndex = 35
        '
        'txtZusN17
        '
        Me.txtZusN17.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusN17.Location = New System.Drawing.Point(680, 455)
        Me.txtZusN17.MaxLength = 50
        Me.txtZusN17.Name = "txtZusN17"
        Me.txtZusN17.Size = New System.Drawing.Size(144, 19)
        Me.txtZusN17.TabIndex = 34
        '
        'txtZus17
        '
        Me.txtZus17.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZus17.Location = New System.Drawing.Point(216, 455)
        Me.txtZus17.MaxLength = 50
        Me.txtZus17.Name = "txtZus17"
        Me.txtZus17.Size = New System.Drawing.Size(440, 19)
        Me.txtZus17.TabIndex = 33
        '
        'txtZusN16
        '
        Me.txtZusN16.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusN16.Location = New System.Drawing.Point(680, 431)
        Me.txtZusN16.MaxLength = 50
        Me.txtZusN16.Name = "txtZusN16"
        Me.txtZusN16.Size = New System.Drawing.Size(144, 19)
        Me.txtZusN16.TabIndex = 32
        '
        'txtZus16
        '
        Me.txtZus16.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZus16.Location = New System.Drawing.Point(216, 431)
        Me.txtZus16.MaxLength = 50
        Me.txtZus16.Name = "txtZus16"
        Me.txtZus16.Size = New System.Drawing.Size(440, 19)
        Me.txtZus16.TabIndex = 31
        '
        'txtZusN15
        '
        Me.txtZusN15.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusN15.Location = New System.Drawing.Point(680, 408)
        Me.txtZusN15.MaxLength = 50
        Me.txtZusN15.Name = "txtZusN15"
        Me.txtZusN15.Size = New System.Drawing.Size(144, 19)
        Me.txtZusN15.TabIndex = 30
        '
        'txtZus15
        '
        Me.txtZus15.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZus15.Location = New System.Drawing.Point(216, 408)
        Me.txtZus15.MaxLength = 50
        Me.txtZus15.Name = "txtZus15"
        Me.txtZus15.Size = New System.Drawing.Size(440, 19)
        Me.txtZus15.TabIndex = 29
        '
        'txtZusN14
        '
        Me.txtZusN14.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusN14.Location = New System.Drawing.Point(680, 384)
        Me.txtZusN14.MaxLength = 50
        Me.txtZusN14.Name = "txtZusN14"
        Me.txtZusN14.Size = New System.Drawing.Size(144, 19)
        Me.txtZusN14.TabIndex = 28
        '
        'txtZus14
        '
        Me.txtZus14.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZus14.Location = New System.Drawing.Point(216, 384)
        Me.txtZus14.MaxLength = 50
        Me.txtZus14.Name = "txtZus14"
        Me.txtZus14.Size = New System.Drawing.Size(440, 19)
        Me.txtZus14.TabIndex = 27
        '
        'txtZusN13
        '
        Me.txtZusN13.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusN13.Location = New System.Drawing.Point(680, 360)
        Me.txtZusN13.MaxLength = 50
        Me.txtZusN13.Name = "txtZusN13"
        Me.txtZusN13.Size = New System.Drawing.Size(144, 19)
        Me.txtZusN13.TabIndex = 26
        '
        'txtZus13
        '
        Me.txtZus13.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZus13.Location = New System.Drawing.Point(216, 360)
        Me.txtZus13.MaxLength = 50
        Me.txtZus13.Name = "txtZus13"
        Me.txtZus13.Size = New System.Drawing.Size(440, 19)
        Me.txtZus13.TabIndex = 25
        '
        'txtZusN12
        '
        Me.txtZusN12.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusN12.Location = New System.Drawing.Point(680, 336)
        Me.txtZusN12.MaxLength = 50
        Me.txtZusN12.Name = "txtZusN12"
        Me.txtZusN12.Size = New System.Drawing.Size(144, 19)
        Me.txtZusN12.TabIndex = 24
        '
        'txtZus12
        '
        Me.txtZus12.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZus12.Location = New System.Drawing.Point(216, 336)
        Me.txtZus12.MaxLength = 50
        Me.txtZus12.Name = "txtZus12"
        Me.txtZus12.Size = New System.Drawing.Size(440, 19)
        Me.txtZus12.TabIndex = 23
        '
        'txtZusN11
        '
        Me.txtZusN11.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusN11.Location = New System.Drawing.Point(680, 312)
        Me.txtZusN11.MaxLength = 50
        Me.txtZusN11.Name = "txtZusN11"
        Me.txtZusN11.Size = New System.Drawing.Size(144, 19)
        Me.txtZusN11.TabIndex = 22
        '
        'txtZus11
        '
        Me.txtZus11.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZus11.Location = New System.Drawing.Point(216, 312)
        Me.txtZus11.MaxLength = 50
        Me.txtZus11.Name = "txtZus11"
        Me.txtZus11.Size = New System.Drawing.Size(440, 19)
        Me.txtZus11.TabIndex = 21
        '
        'txtZusN10
        '
        Me.txtZusN10.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusN10.Location = New System.Drawing.Point(680, 289)
        Me.txtZusN10.MaxLength = 50
        Me.txtZusN10.Name = "txtZusN10"
        Me.txtZusN10.Size = New System.Drawing.Size(144, 19)
        Me.txtZusN10.TabIndex = 20
        '
        'txtZus10
        '
        Me.txtZus10.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZus10.Location = New System.Drawing.Point(216, 289)
        Me.txtZus10.MaxLength = 50
        Me.txtZus10.Name = "txtZus10"
        Me.txtZus10.Size = New System.Drawing.Size(440, 19)
        Me.txtZus10.TabIndex = 19
        '
        'txtZusN9
        '
        Me.txtZusN9.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusN9.Location = New System.Drawing.Point(680, 264)
        Me.txtZusN9.MaxLength = 50
        Me.txtZusN9.Name = "txtZusN9"
        Me.txtZusN9.Size = New System.Drawing.Size(144, 19)
        Me.txtZusN9.TabIndex = 18
        '
        'txtZus9
        '
        Me.txtZus9.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZus9.Location = New System.Drawing.Point(216, 264)
        Me.txtZus9.MaxLength = 50
        Me.txtZus9.Name = "txtZus9"
        Me.txtZus9.Size = New System.Drawing.Size(440, 19)
        Me.txtZus9.TabIndex = 17
        '
        'txtZusN8
        '
        Me.txtZusN8.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusN8.Location = New System.Drawing.Point(680, 240)
        Me.txtZusN8.MaxLength = 50
        Me.txtZusN8.Name = "txtZusN8"
        Me.txtZusN8.Size = New System.Drawing.Size(144, 19)
        Me.txtZusN8.TabIndex = 16
        '
        'txtZus8
        '
        Me.txtZus8.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZus8.Location = New System.Drawing.Point(216, 240)
        Me.txtZus8.MaxLength = 50
        Me.txtZus8.Name = "txtZus8"
        Me.txtZus8.Size = New System.Drawing.Size(440, 19)
        Me.txtZus8.TabIndex = 15
        '
        'txtZusN7
        '
        Me.txtZusN7.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusN7.Location = New System.Drawing.Point(680, 216)
        Me.txtZusN7.MaxLength = 50
        Me.txtZusN7.Name = "txtZusN7"
        Me.txtZusN7.Size = New System.Drawing.Size(144, 19)
        Me.txtZusN7.TabIndex = 14
        '
        'txtZus7
        '
        Me.txtZus7.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZus7.Location = New System.Drawing.Point(216, 216)
        Me.txtZus7.MaxLength = 50
        Me.txtZus7.Name = "txtZus7"
        Me.txtZus7.Size = New System.Drawing.Size(440, 19)
        Me.txtZus7.TabIndex = 13
        '
        'txtZusN6
        '
        Me.txtZusN6.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusN6.Location = New System.Drawing.Point(680, 192)
        Me.txtZusN6.MaxLength = 50
        Me.txtZusN6.Name = "txtZusN6"
        Me.txtZusN6.Size = New System.Drawing.Size(144, 19)
        Me.txtZusN6.TabIndex = 12
        '
        'txtZus6
        '
        Me.txtZus6.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZus6.Location = New System.Drawing.Point(216, 192)
        Me.txtZus6.MaxLength = 50
        Me.txtZus6.Name = "txtZus6"
        Me.txtZus6.Size = New System.Drawing.Size(440, 19)
        Me.txtZus6.TabIndex = 11
        '
        'txtZusN5
        '
        Me.txtZusN5.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusN5.Location = New System.Drawing.Point(680, 168)
        Me.txtZusN5.MaxLength = 50
        Me.txtZusN5.Name = "txtZusN5"
        Me.txtZusN5.Size = New System.Drawing.Size(144, 19)
        Me.txtZusN5.TabIndex = 10
        '
        'txtZus5
        '
        Me.txtZus5.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZus5.Location = New System.Drawing.Point(216, 168)
        Me.txtZus5.MaxLength = 50
        Me.txtZus5.Name = "txtZus5"
        Me.txtZus5.Size = New System.Drawing.Size(440, 19)
        Me.txtZus5.TabIndex = 9
        '
        'txtZusN4
        '
        Me.txtZusN4.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusN4.Location = New System.Drawing.Point(680, 144)
        Me.txtZusN4.MaxLength = 50
        Me.txtZusN4.Name = "txtZusN4"
        Me.txtZusN4.Size = New System.Drawing.Size(144, 19)
        Me.txtZusN4.TabIndex = 8
        '
        'txtZus4
        '
        Me.txtZus4.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZus4.Location = New System.Drawing.Point(216, 144)
        Me.txtZus4.MaxLength = 50
        Me.txtZus4.Name = "txtZus4"
        Me.txtZus4.Size = New System.Drawing.Size(440, 19)
        Me.txtZus4.TabIndex = 7
        '
        'txtZusN3
        '
        Me.txtZusN3.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusN3.Location = New System.Drawing.Point(680, 120)
        Me.txtZusN3.MaxLength = 50
        Me.txtZusN3.Name = "txtZusN3"
        Me.txtZusN3.Size = New System.Drawing.Size(144, 19)
        Me.txtZusN3.TabIndex = 6
        '
        'txtZus3
        '
        Me.txtZus3.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZus3.Location = New System.Drawing.Point(216, 119)
        Me.txtZus3.MaxLength = 50
        Me.txtZus3.Name = "txtZus3"
        Me.txtZus3.Size = New System.Drawing.Size(440, 19)
        Me.txtZus3.TabIndex = 5
        '
        'txtZusN2
        '
        Me.txtZusN2.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusN2.Location = New System.Drawing.Point(680, 96)
        Me.txtZusN2.MaxLength = 50
        Me.txtZusN2.Name = "txtZusN2"
        Me.txtZusN2.Size = New System.Drawing.Size(144, 19)
        Me.txtZusN2.TabIndex = 4
        '
        'txtZus2
        '
        Me.txtZus2.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZus2.Location = New System.Drawing.Point(216, 96)
        Me.txtZus2.MaxLength = 50
        Me.txtZus2.Name = "txtZus2"
        Me.txtZus2.Size = New System.Drawing.Size(440, 19)
        Me.txtZus2.TabIndex = 3
        '
        'txtZusN1
        '
        Me.txtZusN1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusN1.Location = New System.Drawing.Point(680, 73)
        Me.txtZusN1.MaxLength = 50
        Me.txtZusN1.Name = "txtZusN1"
        Me.txtZusN1.Size = New System.Drawing.Size(144, 19)
        Me.txtZusN1.TabIndex = 2
        '
        'txtZus1
        '
        Me.txtZus1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZus1.Location = New System.Drawing.Point(216, 73)
        Me.txtZus1.MaxLength = 50
        Me.txtZus1.Name = "txtZus1"
        Me.txtZus1.Size = New System.Drawing.Size(440, 19)
        Me.txtZus1.TabIndex = 1
        '
        'btnZusatzfelderDefinieren
        '
        Me.btnZusatzfelderDefinieren.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnZusatzfelderDefinieren.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnZusatzfelderDefinieren.Location = New System.Drawing.Point(478, 7)
        Me.btnZusatzfelderDefinieren.Name = "btnZusatzfelderDefinieren"
        Me.btnZusatzfelderDefinieren.Size = New System.Drawing.Size(178, 23)
        Me.btnZusatzfelderDefinieren.TabIndex = 44
        Me.btnZusatzfelderDefinieren.Text = "&Zusatzfelder definieren"
        Me.btnZusatzfelderDefinieren.UseAppStyling = False
        Me.btnZusatzfelderDefinieren.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnClose2
        '
        Me.btnClose2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnClose2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose2.Location = New System.Drawing.Point(378, 7)
        Me.btnClose2.Name = "btnClose2"
        Me.btnClose2.Size = New System.Drawing.Size(75, 23)
        Me.btnClose2.TabIndex = 43
        Me.btnClose2.Text = "S&chliessen"
        Me.btnClose2.UseAppStyling = False
        Me.btnClose2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDelete2
        '
        Me.btnDelete2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnDelete2.Location = New System.Drawing.Point(297, 7)
        Me.btnDelete2.Name = "btnDelete2"
        Me.btnDelete2.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete2.TabIndex = 42
        Me.btnDelete2.Text = "&Löschen"
        Me.btnDelete2.UseAppStyling = False
        Me.btnDelete2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnSpeichern2
        '
        Me.btnSpeichern2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnSpeichern2.Enabled = False
        Me.btnSpeichern2.Location = New System.Drawing.Point(216, 7)
        Me.btnSpeichern2.Name = "btnSpeichern2"
        Me.btnSpeichern2.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern2.TabIndex = 41
        Me.btnSpeichern2.Text = "&Speichern"
        Me.btnSpeichern2.UseAppStyling = False
        Me.btnSpeichern2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'lblZusatz20
        '
        Me.lblZusatz20.Location = New System.Drawing.Point(8, 528)
        Me.lblZusatz20.Name = "lblZusatz20"
        Me.lblZusatz20.Size = New System.Drawing.Size(192, 20)
        Me.lblZusatz20.TabIndex = 173
        Me.lblZusatz20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZusatz19
        '
        Me.lblZusatz19.Location = New System.Drawing.Point(8, 504)
        Me.lblZusatz19.Name = "lblZusatz19"
        Me.lblZusatz19.Size = New System.Drawing.Size(192, 20)
        Me.lblZusatz19.TabIndex = 172
        Me.lblZusatz19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZusatz18
        '
        Me.lblZusatz18.Location = New System.Drawing.Point(8, 480)
        Me.lblZusatz18.Name = "lblZusatz18"
        Me.lblZusatz18.Size = New System.Drawing.Size(192, 20)
        Me.lblZusatz18.TabIndex = 171
        Me.lblZusatz18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZusatz17
        '
        Me.lblZusatz17.Location = New System.Drawing.Point(8, 456)
        Me.lblZusatz17.Name = "lblZusatz17"
        Me.lblZusatz17.Size = New System.Drawing.Size(192, 20)
        Me.lblZusatz17.TabIndex = 170
        Me.lblZusatz17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZusatz16
        '
        Me.lblZusatz16.Location = New System.Drawing.Point(8, 432)
        Me.lblZusatz16.Name = "lblZusatz16"
        Me.lblZusatz16.Size = New System.Drawing.Size(192, 20)
        Me.lblZusatz16.TabIndex = 169
        Me.lblZusatz16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZusatz15
        '
        Me.lblZusatz15.Location = New System.Drawing.Point(8, 408)
        Me.lblZusatz15.Name = "lblZusatz15"
        Me.lblZusatz15.Size = New System.Drawing.Size(192, 20)
        Me.lblZusatz15.TabIndex = 168
        Me.lblZusatz15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZusatz14
        '
        Me.lblZusatz14.Location = New System.Drawing.Point(8, 384)
        Me.lblZusatz14.Name = "lblZusatz14"
        Me.lblZusatz14.Size = New System.Drawing.Size(192, 20)
        Me.lblZusatz14.TabIndex = 167
        Me.lblZusatz14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZusatz13
        '
        Me.lblZusatz13.Location = New System.Drawing.Point(8, 360)
        Me.lblZusatz13.Name = "lblZusatz13"
        Me.lblZusatz13.Size = New System.Drawing.Size(192, 20)
        Me.lblZusatz13.TabIndex = 166
        Me.lblZusatz13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZusatz12
        '
        Me.lblZusatz12.Location = New System.Drawing.Point(8, 336)
        Me.lblZusatz12.Name = "lblZusatz12"
        Me.lblZusatz12.Size = New System.Drawing.Size(192, 20)
        Me.lblZusatz12.TabIndex = 165
        Me.lblZusatz12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZusatz11
        '
        Me.lblZusatz11.Location = New System.Drawing.Point(8, 312)
        Me.lblZusatz11.Name = "lblZusatz11"
        Me.lblZusatz11.Size = New System.Drawing.Size(192, 20)
        Me.lblZusatz11.TabIndex = 164
        Me.lblZusatz11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZusatz10
        '
        Me.lblZusatz10.Location = New System.Drawing.Point(8, 288)
        Me.lblZusatz10.Name = "lblZusatz10"
        Me.lblZusatz10.Size = New System.Drawing.Size(192, 20)
        Me.lblZusatz10.TabIndex = 163
        Me.lblZusatz10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZusatz9
        '
        Me.lblZusatz9.Location = New System.Drawing.Point(8, 264)
        Me.lblZusatz9.Name = "lblZusatz9"
        Me.lblZusatz9.Size = New System.Drawing.Size(192, 20)
        Me.lblZusatz9.TabIndex = 162
        Me.lblZusatz9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZusatz8
        '
        Me.lblZusatz8.Location = New System.Drawing.Point(8, 240)
        Me.lblZusatz8.Name = "lblZusatz8"
        Me.lblZusatz8.Size = New System.Drawing.Size(192, 20)
        Me.lblZusatz8.TabIndex = 161
        Me.lblZusatz8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZusatz7
        '
        Me.lblZusatz7.Location = New System.Drawing.Point(8, 216)
        Me.lblZusatz7.Name = "lblZusatz7"
        Me.lblZusatz7.Size = New System.Drawing.Size(192, 20)
        Me.lblZusatz7.TabIndex = 160
        Me.lblZusatz7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZusatz6
        '
        Me.lblZusatz6.Location = New System.Drawing.Point(8, 192)
        Me.lblZusatz6.Name = "lblZusatz6"
        Me.lblZusatz6.Size = New System.Drawing.Size(192, 20)
        Me.lblZusatz6.TabIndex = 159
        Me.lblZusatz6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZusatz5
        '
        Me.lblZusatz5.Location = New System.Drawing.Point(8, 168)
        Me.lblZusatz5.Name = "lblZusatz5"
        Me.lblZusatz5.Size = New System.Drawing.Size(192, 20)
        Me.lblZusatz5.TabIndex = 158
        Me.lblZusatz5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZusatz4
        '
        Me.lblZusatz4.Location = New System.Drawing.Point(8, 144)
        Me.lblZusatz4.Name = "lblZusatz4"
        Me.lblZusatz4.Size = New System.Drawing.Size(192, 20)
        Me.lblZusatz4.TabIndex = 157
        Me.lblZusatz4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZusatz3
        '
        Me.lblZusatz3.Location = New System.Drawing.Point(8, 120)
        Me.lblZusatz3.Name = "lblZusatz3"
        Me.lblZusatz3.Size = New System.Drawing.Size(192, 20)
        Me.lblZusatz3.TabIndex = 156
        Me.lblZusatz3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZusatz2
        '
        Me.lblZusatz2.Location = New System.Drawing.Point(8, 96)
        Me.lblZusatz2.Name = "lblZusatz2"
        Me.lblZusatz2.Size = New System.Drawing.Size(192, 20)
        Me.lblZusatz2.TabIndex = 155
        Me.lblZusatz2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZusatz1
        '
        Me.lblZusatz1.Location = New System.Drawing.Point(8, 72)
        Me.lblZusatz1.Name = "lblZusatz1"
        Me.lblZusatz1.Size = New System.Drawing.Size(192, 20)
        Me.lblZusatz1.TabIndex = 154
        Me.lblZusatz1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSuchschluessel2
        '
        Me.lblSuchschluessel2.BackColor = System.Drawing.SystemColors.Control
        Me.lblSuchschluessel2.Location = New System.Drawing.Point(216, 40)
        Me.lblSuchschluessel2.Name = "lblSuchschluessel2"
        Me.lblSuchschluessel2.Size = New System.Drawing.Size(640, 20)
        Me.lblSuchschluessel2.TabIndex = 153
        Me.lblSuchschluessel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(8, 40)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(78, 20)
        Me.Label37.TabIndex = 148
        Me.Label37.Text = "Suchschlüssel"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnLast2
        '
        Me.btnLast2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLast2.ForeColor = System.Drawing.SystemColors.Control
        Me.btnLast2.Image = CType(resources.GetObject("btnLast2.Image"), System.Drawing.Image)
        Me.btnLast2.Location = New System.Drawing.Point(82, 4)
        Me.btnLast2.Name = "btnLast2"
        Me.btnLast2.Size = New System.Drawing.Size(25, 25)
        Me.btnLast2.TabIndex = 48
        Me.ToolTip2.SetToolTip(Me.btnLast2, "letzte Adresse")
        '
        'btnFirst2
        '
        Me.btnFirst2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFirst2.ForeColor = System.Drawing.SystemColors.Control
        Me.btnFirst2.Image = CType(resources.GetObject("btnFirst2.Image"), System.Drawing.Image)
        Me.btnFirst2.Location = New System.Drawing.Point(4, 4)
        Me.btnFirst2.Name = "btnFirst2"
        Me.btnFirst2.Size = New System.Drawing.Size(25, 25)
        Me.btnFirst2.TabIndex = 45
        Me.ToolTip2.SetToolTip(Me.btnFirst2, "erste Adresse")
        '
        'btnPrev2
        '
        Me.btnPrev2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrev2.ForeColor = System.Drawing.SystemColors.Control
        Me.btnPrev2.Image = CType(resources.GetObject("btnPrev2.Image"), System.Drawing.Image)
        Me.btnPrev2.Location = New System.Drawing.Point(30, 4)
        Me.btnPrev2.Name = "btnPrev2"
        Me.btnPrev2.Size = New System.Drawing.Size(25, 25)
        Me.btnPrev2.TabIndex = 464
        Me.ToolTip2.SetToolTip(Me.btnPrev2, "vorherige Adresse")
        '
        'btnNext2
        '
        Me.btnNext2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext2.ForeColor = System.Drawing.SystemColors.Control
        Me.btnNext2.Image = CType(resources.GetObject("btnNext2.Image"), System.Drawing.Image)
        Me.btnNext2.Location = New System.Drawing.Point(56, 4)
        Me.btnNext2.Name = "btnNext2"
        Me.btnNext2.Size = New System.Drawing.Size(25, 25)
        Me.btnNext2.TabIndex = 47
        Me.ToolTip2.SetToolTip(Me.btnNext2, "nächste Adresse")
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.txtBemerkungSuche)
        Me.TabPage4.Controls.Add(Me.txtBemerkung)
        Me.TabPage4.Controls.Add(Me.txtSuchBem)
        Me.TabPage4.Controls.Add(Me.btnClose3)
        Me.TabPage4.Controls.Add(Me.btnDelete3)
        Me.TabPage4.Controls.Add(Me.btnSpeichern3)
        Me.TabPage4.Controls.Add(Me.lblSuchschluesselSuche)
        Me.TabPage4.Controls.Add(Me.lblSuchBem)
        Me.TabPage4.Controls.Add(Me.lblSuchschluessel3)
        Me.TabPage4.Controls.Add(Me.lblCode3)
        Me.TabPage4.Controls.Add(Me.btnDelSucheBem)
        Me.TabPage4.Controls.Add(Me.btnLast3)
        Me.TabPage4.Controls.Add(Me.btnFirst3)
        Me.TabPage4.Controls.Add(Me.btnPrev3)
        Me.TabPage4.Controls.Add(Me.btnNext3)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(1068, 533)
        Me.TabPage4.TabIndex = 6
        Me.TabPage4.Text = " Bemerkungen "
        '
        'txtBemerkungSuche
        '
        Me.txtBemerkungSuche.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtBemerkungSuche.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBemerkungSuche.Enabled = False
        Me.txtBemerkungSuche.Location = New System.Drawing.Point(254, 381)
        Me.txtBemerkungSuche.Multiline = True
        Me.txtBemerkungSuche.Name = "txtBemerkungSuche"
        Me.txtBemerkungSuche.Size = New System.Drawing.Size(774, 26)
        Me.txtBemerkungSuche.TabIndex = 4
        '
        'txtBemerkung
        '
        Me.txtBemerkung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtBemerkung.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBemerkung.Location = New System.Drawing.Point(248, 66)
        Me.txtBemerkung.Multiline = True
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.Size = New System.Drawing.Size(780, 55)
        Me.txtBemerkung.TabIndex = 1
        '
        'txtSuchBem
        '
        Me.txtSuchBem.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtSuchBem.Location = New System.Drawing.Point(248, 224)
        Me.txtSuchBem.MaxLength = 30
        Me.txtSuchBem.Name = "txtSuchBem"
        Me.txtSuchBem.Size = New System.Drawing.Size(264, 19)
        Me.txtSuchBem.TabIndex = 2
        '
        'btnClose3
        '
        Me.btnClose3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnClose3.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose3.Location = New System.Drawing.Point(410, 7)
        Me.btnClose3.Name = "btnClose3"
        Me.btnClose3.Size = New System.Drawing.Size(75, 23)
        Me.btnClose3.TabIndex = 7
        Me.btnClose3.Text = "S&chliessen"
        Me.btnClose3.UseAppStyling = False
        Me.btnClose3.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDelete3
        '
        Me.btnDelete3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnDelete3.Location = New System.Drawing.Point(329, 7)
        Me.btnDelete3.Name = "btnDelete3"
        Me.btnDelete3.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete3.TabIndex = 6
        Me.btnDelete3.Text = "&Löschen"
        Me.btnDelete3.UseAppStyling = False
        Me.btnDelete3.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnSpeichern3
        '
        Me.btnSpeichern3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnSpeichern3.Enabled = False
        Me.btnSpeichern3.Location = New System.Drawing.Point(248, 7)
        Me.btnSpeichern3.Name = "btnSpeichern3"
        Me.btnSpeichern3.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern3.TabIndex = 5
        Me.btnSpeichern3.Text = "&Speichern"
        Me.btnSpeichern3.UseAppStyling = False
        Me.btnSpeichern3.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'lblSuchschluesselSuche
        '
        Me.lblSuchschluesselSuche.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSuchschluesselSuche.Location = New System.Drawing.Point(8, 285)
        Me.lblSuchschluesselSuche.Name = "lblSuchschluesselSuche"
        Me.lblSuchschluesselSuche.Size = New System.Drawing.Size(232, 72)
        Me.lblSuchschluesselSuche.TabIndex = 167
        '
        'lblSuchBem
        '
        Me.lblSuchBem.Location = New System.Drawing.Point(8, 223)
        Me.lblSuchBem.Name = "lblSuchBem"
        Me.lblSuchBem.Size = New System.Drawing.Size(232, 20)
        Me.lblSuchBem.TabIndex = 164
        Me.lblSuchBem.Text = "Bemerkungen in Adressen suchen"
        Me.lblSuchBem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSuchschluessel3
        '
        Me.lblSuchschluessel3.BackColor = System.Drawing.SystemColors.Control
        Me.lblSuchschluessel3.Location = New System.Drawing.Point(8, 66)
        Me.lblSuchschluessel3.Name = "lblSuchschluessel3"
        Me.lblSuchschluessel3.Size = New System.Drawing.Size(232, 83)
        Me.lblSuchschluessel3.TabIndex = 155
        '
        'lblCode3
        '
        Me.lblCode3.Location = New System.Drawing.Point(8, 40)
        Me.lblCode3.Name = "lblCode3"
        Me.lblCode3.Size = New System.Drawing.Size(78, 20)
        Me.lblCode3.TabIndex = 154
        Me.lblCode3.Text = "Suchschlüssel"
        Me.lblCode3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnDelSucheBem
        '
        Me.btnDelSucheBem.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelSucheBem.ForeColor = System.Drawing.SystemColors.Control
        Me.btnDelSucheBem.Image = CType(resources.GetObject("btnDelSucheBem.Image"), System.Drawing.Image)
        Me.btnDelSucheBem.Location = New System.Drawing.Point(518, 221)
        Me.btnDelSucheBem.Name = "btnDelSucheBem"
        Me.btnDelSucheBem.Size = New System.Drawing.Size(25, 25)
        Me.btnDelSucheBem.TabIndex = 3
        Me.ToolTip2.SetToolTip(Me.btnDelSucheBem, "Suchkriterium löschen")
        '
        'btnLast3
        '
        Me.btnLast3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLast3.ForeColor = System.Drawing.SystemColors.Control
        Me.btnLast3.Image = CType(resources.GetObject("btnLast3.Image"), System.Drawing.Image)
        Me.btnLast3.Location = New System.Drawing.Point(82, 4)
        Me.btnLast3.Name = "btnLast3"
        Me.btnLast3.Size = New System.Drawing.Size(25, 25)
        Me.btnLast3.TabIndex = 11
        Me.ToolTip2.SetToolTip(Me.btnLast3, "letzte Adresse")
        '
        'btnFirst3
        '
        Me.btnFirst3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFirst3.ForeColor = System.Drawing.SystemColors.Control
        Me.btnFirst3.Image = CType(resources.GetObject("btnFirst3.Image"), System.Drawing.Image)
        Me.btnFirst3.Location = New System.Drawing.Point(4, 4)
        Me.btnFirst3.Name = "btnFirst3"
        Me.btnFirst3.Size = New System.Drawing.Size(25, 25)
        Me.btnFirst3.TabIndex = 8
        Me.ToolTip2.SetToolTip(Me.btnFirst3, "erste Adresse")
        '
        'btnPrev3
        '
        Me.btnPrev3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrev3.ForeColor = System.Drawing.SystemColors.Control
        Me.btnPrev3.Image = CType(resources.GetObject("btnPrev3.Image"), System.Drawing.Image)
        Me.btnPrev3.Location = New System.Drawing.Point(30, 4)
        Me.btnPrev3.Name = "btnPrev3"
        Me.btnPrev3.Size = New System.Drawing.Size(25, 25)
        Me.btnPrev3.TabIndex = 9
        Me.ToolTip2.SetToolTip(Me.btnPrev3, "vorherige Adresse")
        '
        'btnNext3
        '
        Me.btnNext3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext3.ForeColor = System.Drawing.SystemColors.Control
        Me.btnNext3.Image = CType(resources.GetObject("btnNext3.Image"), System.Drawing.Image)
        Me.btnNext3.Location = New System.Drawing.Point(56, 4)
        Me.btnNext3.Name = "btnNext3"
        Me.btnNext3.Size = New System.Drawing.Size(25, 25)
        Me.btnNext3.TabIndex = 10
        Me.ToolTip2.SetToolTip(Me.btnNext3, "nächste Adresse")
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.btnDateiKopieren)
        Me.TabPage5.Controls.Add(Me.btnDateiEinfuegen)
        Me.TabPage5.Controls.Add(Me.txtPfadDokumente)
        Me.TabPage5.Controls.Add(Me.txtOrdner)
        Me.TabPage5.Controls.Add(Me.btnDelDatei)
        Me.TabPage5.Controls.Add(Me.btnClose4)
        Me.TabPage5.Controls.Add(Me.btnDelete4)
        Me.TabPage5.Controls.Add(Me.btnNeu4)
        Me.TabPage5.Controls.Add(Me.Label39)
        Me.TabPage5.Controls.Add(Me.Label1)
        Me.TabPage5.Controls.Add(Me.Panel1)
        Me.TabPage5.Controls.Add(Me.lblSuchschluessel4)
        Me.TabPage5.Controls.Add(Me.Label59)
        Me.TabPage5.Controls.Add(Me.btnText)
        Me.TabPage5.Controls.Add(Me.btnExcel)
        Me.TabPage5.Controls.Add(Me.btnWord)
        Me.TabPage5.Controls.Add(Me.btnLast4)
        Me.TabPage5.Controls.Add(Me.btnFirst4)
        Me.TabPage5.Controls.Add(Me.btnPrev4)
        Me.TabPage5.Controls.Add(Me.btnNext4)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(1068, 533)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = " Dokumente "
        '
        'btnDateiKopieren
        '
        Me.btnDateiKopieren.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnDateiKopieren.Location = New System.Drawing.Point(329, 7)
        Me.btnDateiKopieren.Name = "btnDateiKopieren"
        Me.btnDateiKopieren.Size = New System.Drawing.Size(101, 23)
        Me.btnDateiKopieren.TabIndex = 175
        Me.btnDateiKopieren.Text = "Datei &kopieren"
        Me.ToolTip2.SetToolTip(Me.btnDateiKopieren, "Datei in Zwischenablage kopieren")
        Me.btnDateiKopieren.UseAppStyling = False
        Me.btnDateiKopieren.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDateiEinfuegen
        '
        Me.btnDateiEinfuegen.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnDateiEinfuegen.Location = New System.Drawing.Point(329, 37)
        Me.btnDateiEinfuegen.Name = "btnDateiEinfuegen"
        Me.btnDateiEinfuegen.Size = New System.Drawing.Size(101, 23)
        Me.btnDateiEinfuegen.TabIndex = 174
        Me.btnDateiEinfuegen.Text = "Datei &einfügen"
        Me.ToolTip2.SetToolTip(Me.btnDateiEinfuegen, "Datei einfügen")
        Me.btnDateiEinfuegen.UseAppStyling = False
        Me.btnDateiEinfuegen.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtPfadDokumente
        '
        Me.txtPfadDokumente.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPfadDokumente.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtPfadDokumente.Enabled = False
        Me.txtPfadDokumente.Location = New System.Drawing.Point(643, 41)
        Me.txtPfadDokumente.MaxLength = 50
        Me.txtPfadDokumente.Name = "txtPfadDokumente"
        Me.txtPfadDokumente.Size = New System.Drawing.Size(416, 19)
        Me.txtPfadDokumente.TabIndex = 173
        '
        'txtOrdner
        '
        Me.txtOrdner.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtOrdner.Location = New System.Drawing.Point(643, 9)
        Me.txtOrdner.MaxLength = 50
        Me.txtOrdner.Name = "txtOrdner"
        Me.txtOrdner.Size = New System.Drawing.Size(349, 19)
        Me.txtOrdner.TabIndex = 172
        '
        'btnDelDatei
        '
        Me.btnDelDatei.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnDelDatei.Location = New System.Drawing.Point(222, 37)
        Me.btnDelDatei.Name = "btnDelDatei"
        Me.btnDelDatei.Size = New System.Drawing.Size(101, 23)
        Me.btnDelDatei.TabIndex = 171
        Me.btnDelDatei.Text = "&Datei löschen"
        Me.ToolTip2.SetToolTip(Me.btnDelDatei, "Datei löschen")
        Me.btnDelDatei.UseAppStyling = False
        Me.btnDelDatei.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnClose4
        '
        Me.btnClose4.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnClose4.Location = New System.Drawing.Point(115, 37)
        Me.btnClose4.Name = "btnClose4"
        Me.btnClose4.Size = New System.Drawing.Size(101, 23)
        Me.btnClose4.TabIndex = 170
        Me.btnClose4.Text = "&Schliessen"
        Me.ToolTip2.SetToolTip(Me.btnClose4, "Fenster schliessen")
        Me.btnClose4.UseAppStyling = False
        Me.btnClose4.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDelete4
        '
        Me.btnDelete4.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnDelete4.Location = New System.Drawing.Point(222, 7)
        Me.btnDelete4.Name = "btnDelete4"
        Me.btnDelete4.Size = New System.Drawing.Size(101, 23)
        Me.btnDelete4.TabIndex = 4
        Me.btnDelete4.Text = "&Ordner löschen"
        Me.ToolTip2.SetToolTip(Me.btnDelete4, "gewählter Ordner löschen")
        Me.btnDelete4.UseAppStyling = False
        Me.btnDelete4.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeu4
        '
        Me.btnNeu4.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnNeu4.Location = New System.Drawing.Point(115, 7)
        Me.btnNeu4.Name = "btnNeu4"
        Me.btnNeu4.Size = New System.Drawing.Size(101, 23)
        Me.btnNeu4.TabIndex = 3
        Me.btnNeu4.Text = "&Neuer Ordner"
        Me.ToolTip2.SetToolTip(Me.btnNeu4, "Ordner anlegen (Suchschluessel wenn Ordnername leer)")
        Me.btnNeu4.UseAppStyling = False
        Me.btnNeu4.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(496, 40)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(141, 20)
        Me.Label39.TabIndex = 168
        Me.Label39.Text = "Verzeichnis Dokumente"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(496, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 20)
        Me.Label1.TabIndex = 162
        Me.Label1.Text = "Ordnername"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Splitter1)
        Me.Panel1.Controls.Add(Me.ExpTree1)
        Me.Panel1.Location = New System.Drawing.Point(8, 98)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1057, 432)
        Me.Panel1.TabIndex = 160
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel2.Controls.Add(Me.btnAnhang)
        Me.Panel2.Controls.Add(Me.Label46)
        Me.Panel2.Controls.Add(Me.ucSeite)
        Me.Panel2.Controls.Add(Me.Label45)
        Me.Panel2.Controls.Add(Me.cbVorschau)
        Me.Panel2.Controls.Add(Me.UltraTrackBarPreview)
        Me.Panel2.Controls.Add(Me.UltraPanelPreiview)
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.cb1)
        Me.Panel2.Controls.Add(Me.lv1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(122, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(935, 432)
        Me.Panel2.TabIndex = 2
        '
        'btnAnhang
        '
        Me.btnAnhang.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAnhang.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnhang.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAnhang.Image = CType(resources.GetObject("btnAnhang.Image"), System.Drawing.Image)
        Me.btnAnhang.Location = New System.Drawing.Point(572, 3)
        Me.btnAnhang.Name = "btnAnhang"
        Me.btnAnhang.Size = New System.Drawing.Size(25, 25)
        Me.btnAnhang.TabIndex = 260
        Me.ToolTip2.SetToolTip(Me.btnAnhang, "Anhang öffnen")
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(476, 9)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(31, 13)
        Me.Label46.TabIndex = 180
        Me.Label46.Text = "Seite"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ucSeite
        '
        Me.ucSeite.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        ValueListItem1.DataValue = "ValueListItem0"
        ValueListItem1.DisplayText = "1"
        ValueListItem2.DataValue = "ValueListItem1"
        ValueListItem2.DisplayText = "2"
        ValueListItem3.DataValue = "ValueListItem2"
        ValueListItem3.DisplayText = "3"
        ValueListItem4.DataValue = "ValueListItem3"
        ValueListItem4.DisplayText = "4"
        ValueListItem5.DataValue = "ValueListItem4"
        ValueListItem5.DisplayText = "5"
        Me.ucSeite.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5})
        Me.ucSeite.LimitToList = True
        Me.ucSeite.Location = New System.Drawing.Point(513, 6)
        Me.ucSeite.MaxLength = 30
        Me.ucSeite.Name = "ucSeite"
        Me.ucSeite.Size = New System.Drawing.Size(53, 19)
        Me.ucSeite.TabIndex = 10
        Me.ucSeite.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(329, 9)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(34, 13)
        Me.Label45.TabIndex = 8
        Me.Label45.Text = "Zoom"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbVorschau
        '
        Me.cbVorschau.AutoSize = True
        Me.cbVorschau.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbVorschau.Location = New System.Drawing.Point(149, 7)
        Me.cbVorschau.Name = "cbVorschau"
        Me.cbVorschau.Size = New System.Drawing.Size(158, 17)
        Me.cbVorschau.TabIndex = 7
        Me.cbVorschau.Text = "Vorschau bisherige Fakturen"
        '
        'UltraTrackBarPreview
        '
        Me.UltraTrackBarPreview.LargeChange = 10
        Me.UltraTrackBarPreview.Location = New System.Drawing.Point(369, 0)
        Me.UltraTrackBarPreview.MinValue = 1
        Me.UltraTrackBarPreview.Name = "UltraTrackBarPreview"
        Me.UltraTrackBarPreview.Size = New System.Drawing.Size(101, 29)
        Me.UltraTrackBarPreview.TabIndex = 9
        Me.UltraTrackBarPreview.Value = 10
        Me.UltraTrackBarPreview.ValueObject = 10
        '
        'UltraPanelPreiview
        '
        Me.UltraPanelPreiview.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraPanelPreiview.AutoScroll = True
        Me.UltraPanelPreiview.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        '
        'UltraPanelPreiview.ClientArea
        '
        Me.UltraPanelPreiview.ClientArea.Controls.Add(Me.ulKeinDokument)
        Me.UltraPanelPreiview.ClientArea.Controls.Add(Me.UltraPictureBoxPreview)
        Me.UltraPanelPreiview.Location = New System.Drawing.Point(210, 30)
        Me.UltraPanelPreiview.Name = "UltraPanelPreiview"
        Me.UltraPanelPreiview.Size = New System.Drawing.Size(719, 399)
        Me.UltraPanelPreiview.TabIndex = 12
        Me.UltraPanelPreiview.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'ulKeinDokument
        '
        Me.ulKeinDokument.Font = New System.Drawing.Font("Microsoft Sans Serif", 22.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ulKeinDokument.Location = New System.Drawing.Point(17, 133)
        Me.ulKeinDokument.Name = "ulKeinDokument"
        Me.ulKeinDokument.Size = New System.Drawing.Size(442, 139)
        Me.ulKeinDokument.TabIndex = 13
        Me.ulKeinDokument.Text = "Keine Vorschau möglich!"
        Me.ulKeinDokument.UseMnemonic = False
        Me.ulKeinDokument.Visible = False
        '
        'UltraPictureBoxPreview
        '
        Me.UltraPictureBoxPreview.AutoSize = True
        Me.UltraPictureBoxPreview.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBoxPreview.Location = New System.Drawing.Point(3, 3)
        Me.UltraPictureBoxPreview.Name = "UltraPictureBoxPreview"
        Me.UltraPictureBoxPreview.Size = New System.Drawing.Size(325, 395)
        Me.UltraPictureBoxPreview.TabIndex = 11
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.ForeColor = System.Drawing.SystemColors.Control
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(108, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 25)
        Me.Button1.TabIndex = 6
        Me.ToolTip2.SetToolTip(Me.Button1, "Anzeige aktualisieren")
        '
        'cb1
        '
        Me.cb1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cb1.LimitToList = True
        Me.cb1.Location = New System.Drawing.Point(0, 3)
        Me.cb1.MaxLength = 30
        Me.cb1.Name = "cb1"
        Me.cb1.Size = New System.Drawing.Size(104, 19)
        Me.cb1.TabIndex = 5
        Me.cb1.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lv1
        '
        Me.lv1.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lv1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lv1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderName, Me.ColumnHeaderModifyDate, Me.ColumnHeaderSize, Me.ColumnHeaderType, Me.ColumnHeaderTitel})
        Me.lv1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lv1.Location = New System.Drawing.Point(0, 30)
        Me.lv1.MinimumSize = New System.Drawing.Size(100, 402)
        Me.lv1.MultiSelect = False
        Me.lv1.Name = "lv1"
        Me.lv1.Size = New System.Drawing.Size(516, 402)
        Me.lv1.Sorting = System.Windows.Forms.SortOrder.Descending
        Me.lv1.TabIndex = 4
        Me.lv1.UseCompatibleStateImageBehavior = False
        Me.lv1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeaderName
        '
        Me.ColumnHeaderName.Text = "Name"
        Me.ColumnHeaderName.Width = 301
        '
        'ColumnHeaderModifyDate
        '
        Me.ColumnHeaderModifyDate.Text = "Geändert am"
        Me.ColumnHeaderModifyDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeaderModifyDate.Width = 139
        '
        'ColumnHeaderSize
        '
        Me.ColumnHeaderSize.DisplayIndex = 3
        Me.ColumnHeaderSize.Text = "Grösse"
        Me.ColumnHeaderSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeaderSize.Width = 101
        '
        'ColumnHeaderType
        '
        Me.ColumnHeaderType.DisplayIndex = 2
        Me.ColumnHeaderType.Text = "Typ"
        Me.ColumnHeaderType.Width = 154
        '
        'ColumnHeaderTitel
        '
        Me.ColumnHeaderTitel.Text = "Titel"
        Me.ColumnHeaderTitel.Width = 300
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(115, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(7, 432)
        Me.Splitter1.TabIndex = 1
        Me.Splitter1.TabStop = False
        '
        'ExpTree1
        '
        Me.ExpTree1.AllowFolderRename = False
        Me.ExpTree1.AutoScroll = True
        Me.ExpTree1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExpTree1.Dock = System.Windows.Forms.DockStyle.Left
        Me.ExpTree1.Location = New System.Drawing.Point(0, 0)
        Me.ExpTree1.MinimumSize = New System.Drawing.Size(115, 432)
        Me.ExpTree1.Name = "ExpTree1"
        Me.ExpTree1.ShowRootLines = False
        Me.ExpTree1.Size = New System.Drawing.Size(115, 432)
        Me.ExpTree1.StartUpDirectory = ExpTreeLib.ExpTree.StartDir.MyComputer
        Me.ExpTree1.TabIndex = 0
        '
        'lblSuchschluessel4
        '
        Me.lblSuchschluessel4.Location = New System.Drawing.Point(112, 72)
        Me.lblSuchschluessel4.Name = "lblSuchschluessel4"
        Me.lblSuchschluessel4.Size = New System.Drawing.Size(592, 20)
        Me.lblSuchschluessel4.TabIndex = 155
        Me.lblSuchschluessel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label59
        '
        Me.Label59.Location = New System.Drawing.Point(8, 72)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(78, 20)
        Me.Label59.TabIndex = 154
        Me.Label59.Text = "Suchschlüssel"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnText
        '
        Me.btnText.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnText.ForeColor = System.Drawing.SystemColors.Control
        Me.btnText.Image = CType(resources.GetObject("btnText.Image"), System.Drawing.Image)
        Me.btnText.Location = New System.Drawing.Point(72, 36)
        Me.btnText.Name = "btnText"
        Me.btnText.Size = New System.Drawing.Size(25, 25)
        Me.btnText.TabIndex = 165
        Me.ToolTip2.SetToolTip(Me.btnText, "Textdokument erstellen")
        '
        'btnExcel
        '
        Me.btnExcel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExcel.ForeColor = System.Drawing.SystemColors.Control
        Me.btnExcel.Image = CType(resources.GetObject("btnExcel.Image"), System.Drawing.Image)
        Me.btnExcel.Location = New System.Drawing.Point(40, 36)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(25, 25)
        Me.btnExcel.TabIndex = 164
        Me.ToolTip2.SetToolTip(Me.btnExcel, "Exceldokument erstellen")
        '
        'btnWord
        '
        Me.btnWord.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWord.ForeColor = System.Drawing.SystemColors.Control
        Me.btnWord.Image = CType(resources.GetObject("btnWord.Image"), System.Drawing.Image)
        Me.btnWord.Location = New System.Drawing.Point(8, 36)
        Me.btnWord.Name = "btnWord"
        Me.btnWord.Size = New System.Drawing.Size(25, 25)
        Me.btnWord.TabIndex = 163
        Me.ToolTip2.SetToolTip(Me.btnWord, "Worddokument erstellen")
        '
        'btnLast4
        '
        Me.btnLast4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLast4.ForeColor = System.Drawing.SystemColors.Control
        Me.btnLast4.Image = CType(resources.GetObject("btnLast4.Image"), System.Drawing.Image)
        Me.btnLast4.Location = New System.Drawing.Point(82, 4)
        Me.btnLast4.Name = "btnLast4"
        Me.btnLast4.Size = New System.Drawing.Size(25, 25)
        Me.btnLast4.TabIndex = 9
        Me.ToolTip2.SetToolTip(Me.btnLast4, "letzte Adresse")
        '
        'btnFirst4
        '
        Me.btnFirst4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFirst4.ForeColor = System.Drawing.SystemColors.Control
        Me.btnFirst4.Image = CType(resources.GetObject("btnFirst4.Image"), System.Drawing.Image)
        Me.btnFirst4.Location = New System.Drawing.Point(4, 4)
        Me.btnFirst4.Name = "btnFirst4"
        Me.btnFirst4.Size = New System.Drawing.Size(25, 25)
        Me.btnFirst4.TabIndex = 6
        Me.ToolTip2.SetToolTip(Me.btnFirst4, "erste Adresse")
        '
        'btnPrev4
        '
        Me.btnPrev4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrev4.ForeColor = System.Drawing.SystemColors.Control
        Me.btnPrev4.Image = CType(resources.GetObject("btnPrev4.Image"), System.Drawing.Image)
        Me.btnPrev4.Location = New System.Drawing.Point(30, 4)
        Me.btnPrev4.Name = "btnPrev4"
        Me.btnPrev4.Size = New System.Drawing.Size(25, 25)
        Me.btnPrev4.TabIndex = 7
        Me.ToolTip2.SetToolTip(Me.btnPrev4, "vorherige Adresse")
        '
        'btnNext4
        '
        Me.btnNext4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext4.ForeColor = System.Drawing.SystemColors.Control
        Me.btnNext4.Image = CType(resources.GetObject("btnNext4.Image"), System.Drawing.Image)
        Me.btnNext4.Location = New System.Drawing.Point(56, 4)
        Me.btnNext4.Name = "btnNext4"
        Me.btnNext4.Size = New System.Drawing.Size(25, 25)
        Me.btnNext4.TabIndex = 8
        Me.ToolTip2.SetToolTip(Me.btnNext4, "nächste Adresse")
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.txtCode5)
        Me.TabPage6.Controls.Add(Me.btnClose5)
        Me.TabPage6.Controls.Add(Me.btnDelete5)
        Me.TabPage6.Controls.Add(Me.btnNeu5)
        Me.TabPage6.Controls.Add(Me.btnChange5)
        Me.TabPage6.Controls.Add(Me.Label31)
        Me.TabPage6.Controls.Add(Me.Panel3UAdr)
        Me.TabPage6.Controls.Add(Me.lblCode5)
        Me.TabPage6.Controls.Add(Me.Label34)
        Me.TabPage6.Controls.Add(Me.lblSuchschluessel5)
        Me.TabPage6.Controls.Add(Me.lblSuch5)
        Me.TabPage6.Controls.Add(Me.btnAdresse5)
        Me.TabPage6.Controls.Add(Me.btnLast5)
        Me.TabPage6.Controls.Add(Me.btnFirst5)
        Me.TabPage6.Controls.Add(Me.btnPrev5)
        Me.TabPage6.Controls.Add(Me.btnNext5)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(1068, 533)
        Me.TabPage6.TabIndex = 7
        Me.TabPage6.Text = " Unteradressen "
        '
        'txtCode5
        '
        Me.txtCode5.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtCode5.Location = New System.Drawing.Point(112, 183)
        Me.txtCode5.MaxLength = 3
        Me.txtCode5.Name = "txtCode5"
        Me.txtCode5.Size = New System.Drawing.Size(53, 19)
        Me.txtCode5.TabIndex = 10
        '
        'btnClose5
        '
        Me.btnClose5.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnClose5.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose5.Location = New System.Drawing.Point(358, 7)
        Me.btnClose5.Name = "btnClose5"
        Me.btnClose5.Size = New System.Drawing.Size(75, 23)
        Me.btnClose5.TabIndex = 4
        Me.btnClose5.Text = "&Schliessen"
        Me.btnClose5.UseAppStyling = False
        Me.btnClose5.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDelete5
        '
        Me.btnDelete5.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnDelete5.Location = New System.Drawing.Point(277, 7)
        Me.btnDelete5.Name = "btnDelete5"
        Me.btnDelete5.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete5.TabIndex = 3
        Me.btnDelete5.Text = "&Löschen"
        Me.btnDelete5.UseAppStyling = False
        Me.btnDelete5.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeu5
        '
        Me.btnNeu5.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnNeu5.Location = New System.Drawing.Point(115, 7)
        Me.btnNeu5.Name = "btnNeu5"
        Me.btnNeu5.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu5.TabIndex = 1
        Me.btnNeu5.Text = "&Neu"
        Me.btnNeu5.UseAppStyling = False
        Me.btnNeu5.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnChange5
        '
        Me.btnChange5.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnChange5.Location = New System.Drawing.Point(196, 7)
        Me.btnChange5.Name = "btnChange5"
        Me.btnChange5.Size = New System.Drawing.Size(75, 23)
        Me.btnChange5.TabIndex = 2
        Me.btnChange5.Text = "&Ändern"
        Me.btnChange5.UseAppStyling = False
        Me.btnChange5.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(181, 182)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(208, 20)
        Me.Label31.TabIndex = 180
        Me.Label31.Text = "für Rechungsadresse 'R'"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3UAdr
        '
        Me.Panel3UAdr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3UAdr.Controls.Add(Me.lbAdresse)
        Me.Panel3UAdr.Location = New System.Drawing.Point(112, 72)
        Me.Panel3UAdr.Name = "Panel3UAdr"
        Me.Panel3UAdr.Size = New System.Drawing.Size(264, 104)
        Me.Panel3UAdr.TabIndex = 179
        '
        'lbAdresse
        '
        Me.lbAdresse.Location = New System.Drawing.Point(8, 8)
        Me.lbAdresse.Name = "lbAdresse"
        Me.lbAdresse.Size = New System.Drawing.Size(248, 84)
        Me.lbAdresse.TabIndex = 0
        '
        'lblCode5
        '
        Me.lblCode5.Location = New System.Drawing.Point(8, 182)
        Me.lblCode5.Name = "lblCode5"
        Me.lblCode5.Size = New System.Drawing.Size(72, 20)
        Me.lblCode5.TabIndex = 178
        Me.lblCode5.Text = "Code"
        Me.lblCode5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(8, 72)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(80, 20)
        Me.Label34.TabIndex = 177
        Me.Label34.Text = "Adresse"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSuchschluessel5
        '
        Me.lblSuchschluessel5.Location = New System.Drawing.Point(112, 40)
        Me.lblSuchschluessel5.Name = "lblSuchschluessel5"
        Me.lblSuchschluessel5.Size = New System.Drawing.Size(472, 20)
        Me.lblSuchschluessel5.TabIndex = 171
        Me.lblSuchschluessel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSuch5
        '
        Me.lblSuch5.Location = New System.Drawing.Point(8, 40)
        Me.lblSuch5.Name = "lblSuch5"
        Me.lblSuch5.Size = New System.Drawing.Size(78, 20)
        Me.lblSuch5.TabIndex = 170
        Me.lblSuch5.Text = "Suchschlüssel"
        Me.lblSuch5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAdresse5
        '
        Me.btnAdresse5.Enabled = False
        Me.btnAdresse5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdresse5.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAdresse5.Image = CType(resources.GetObject("btnAdresse5.Image"), System.Drawing.Image)
        Me.btnAdresse5.Location = New System.Drawing.Point(381, 70)
        Me.btnAdresse5.Name = "btnAdresse5"
        Me.btnAdresse5.Size = New System.Drawing.Size(25, 25)
        Me.btnAdresse5.TabIndex = 9
        Me.ToolTip2.SetToolTip(Me.btnAdresse5, "Adresse wählen")
        '
        'btnLast5
        '
        Me.btnLast5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLast5.ForeColor = System.Drawing.SystemColors.Control
        Me.btnLast5.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_ende
        Me.btnLast5.Location = New System.Drawing.Point(82, 4)
        Me.btnLast5.Name = "btnLast5"
        Me.btnLast5.Size = New System.Drawing.Size(25, 25)
        Me.btnLast5.TabIndex = 8
        Me.ToolTip2.SetToolTip(Me.btnLast5, "letzte Adresse")
        '
        'btnFirst5
        '
        Me.btnFirst5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFirst5.ForeColor = System.Drawing.SystemColors.Control
        Me.btnFirst5.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_anfang
        Me.btnFirst5.Location = New System.Drawing.Point(4, 4)
        Me.btnFirst5.Name = "btnFirst5"
        Me.btnFirst5.Size = New System.Drawing.Size(25, 25)
        Me.btnFirst5.TabIndex = 5
        Me.ToolTip2.SetToolTip(Me.btnFirst5, "erste Adresse")
        '
        'btnPrev5
        '
        Me.btnPrev5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrev5.ForeColor = System.Drawing.SystemColors.Control
        Me.btnPrev5.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_zurueck
        Me.btnPrev5.Location = New System.Drawing.Point(30, 4)
        Me.btnPrev5.Name = "btnPrev5"
        Me.btnPrev5.Size = New System.Drawing.Size(25, 25)
        Me.btnPrev5.TabIndex = 6
        Me.ToolTip2.SetToolTip(Me.btnPrev5, "vorherige Adresse")
        '
        'btnNext5
        '
        Me.btnNext5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext5.ForeColor = System.Drawing.SystemColors.Control
        Me.btnNext5.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_vor
        Me.btnNext5.Location = New System.Drawing.Point(56, 4)
        Me.btnNext5.Name = "btnNext5"
        Me.btnNext5.Size = New System.Drawing.Size(25, 25)
        Me.btnNext5.TabIndex = 7
        Me.ToolTip2.SetToolTip(Me.btnNext5, "nächste Adresse")
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.txtSucheText)
        Me.TabPage7.Controls.Add(Me.txtSucheCode)
        Me.TabPage7.Controls.Add(Me.btnClose6)
        Me.TabPage7.Controls.Add(Me.btnDelete6)
        Me.TabPage7.Controls.Add(Me.btnNeu6)
        Me.TabPage7.Controls.Add(Me.btnChange6)
        Me.TabPage7.Controls.Add(Me.Label38)
        Me.TabPage7.Controls.Add(Me.lblCode6)
        Me.TabPage7.Controls.Add(Me.btnAlle6)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(1068, 533)
        Me.TabPage7.TabIndex = 2
        Me.TabPage7.Text = " Adressgruppen "
        '
        'txtSucheText
        '
        Me.txtSucheText.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtSucheText.Location = New System.Drawing.Point(177, 9)
        Me.txtSucheText.MaxLength = 0
        Me.txtSucheText.Name = "txtSucheText"
        Me.txtSucheText.Size = New System.Drawing.Size(279, 19)
        Me.txtSucheText.TabIndex = 2
        '
        'txtSucheCode
        '
        Me.txtSucheCode.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtSucheCode.Location = New System.Drawing.Point(45, 9)
        Me.txtSucheCode.MaxLength = 3
        Me.txtSucheCode.Name = "txtSucheCode"
        Me.txtSucheCode.Size = New System.Drawing.Size(53, 19)
        Me.txtSucheCode.TabIndex = 1
        '
        'btnClose6
        '
        Me.btnClose6.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnClose6.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose6.Location = New System.Drawing.Point(735, 7)
        Me.btnClose6.Name = "btnClose6"
        Me.btnClose6.Size = New System.Drawing.Size(75, 23)
        Me.btnClose6.TabIndex = 7
        Me.btnClose6.Text = "&Schliessen"
        Me.btnClose6.UseAppStyling = False
        Me.btnClose6.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDelete6
        '
        Me.btnDelete6.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnDelete6.Location = New System.Drawing.Point(654, 7)
        Me.btnDelete6.Name = "btnDelete6"
        Me.btnDelete6.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete6.TabIndex = 6
        Me.btnDelete6.Text = "&Löschen"
        Me.btnDelete6.UseAppStyling = False
        Me.btnDelete6.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeu6
        '
        Me.btnNeu6.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnNeu6.Location = New System.Drawing.Point(492, 7)
        Me.btnNeu6.Name = "btnNeu6"
        Me.btnNeu6.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu6.TabIndex = 4
        Me.btnNeu6.Text = "&Neu"
        Me.btnNeu6.UseAppStyling = False
        Me.btnNeu6.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnChange6
        '
        Me.btnChange6.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnChange6.Location = New System.Drawing.Point(573, 7)
        Me.btnChange6.Name = "btnChange6"
        Me.btnChange6.Size = New System.Drawing.Size(75, 23)
        Me.btnChange6.TabIndex = 5
        Me.btnChange6.Text = "&Ändern"
        Me.btnChange6.UseAppStyling = False
        Me.btnChange6.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(104, 8)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(80, 20)
        Me.Label38.TabIndex = 148
        Me.Label38.Text = "Beschreibung"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCode6
        '
        Me.lblCode6.Location = New System.Drawing.Point(8, 8)
        Me.lblCode6.Name = "lblCode6"
        Me.lblCode6.Size = New System.Drawing.Size(48, 20)
        Me.lblCode6.TabIndex = 146
        Me.lblCode6.Text = "Code"
        Me.lblCode6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAlle6
        '
        Me.btnAlle6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAlle6.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAlle6.Image = CType(resources.GetObject("btnAlle6.Image"), System.Drawing.Image)
        Me.btnAlle6.Location = New System.Drawing.Point(462, 5)
        Me.btnAlle6.Name = "btnAlle6"
        Me.btnAlle6.Size = New System.Drawing.Size(25, 25)
        Me.btnAlle6.TabIndex = 3
        Me.ToolTip2.SetToolTip(Me.btnAlle6, "Suchkriterien löschen")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 560)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1084, 22)
        Me.StatusStrip1.TabIndex = 284
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripStatusLabel1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(125, 21)
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.AutoSize = False
        Me.ToolStripStatusLabel2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(125, 21)
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.AutoSize = False
        Me.ToolStripStatusLabel3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(125, 21)
        Me.ToolStripStatusLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DsAdressen1
        '
        Me.DsAdressen1.DataSetName = "dsAdressen"
        Me.DsAdressen1.Locale = New System.Globalization.CultureInfo("de-CH")
        Me.DsAdressen1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'FileSystemWatcher1
        '
        Me.FileSystemWatcher1.EnableRaisingEvents = True
        Me.FileSystemWatcher1.SynchronizingObject = Me
        '
        'frmAdressen
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(1084, 582)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1024, 620)
        Me.Name = "frmAdressen"
        Me.Text = "Adressen bearbeiten"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.txtSucheZusatz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSucheEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSucheTel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbMitGesp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboUAdressen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSucheOrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSuchePLZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSucheSuchschluessel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.cbAdresseGesperrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.umeGebDatF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.umeGebDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFVorname, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbAnschrift, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSprache, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFAdressId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTel4B, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTel3B, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTel2B, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTel1B, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHomepage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKurzadresse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBriefanrede2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBriefanrede1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPLZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPostfach, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStrasse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusatz2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusatz1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVorname, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnrede, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSuchschluessel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.txtZusN20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZus20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusN19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZus19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusN18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZus18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusN17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZus17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusN16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZus16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusN15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZus15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusN14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZus14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusN13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZus13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusN12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZus12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusN11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZus11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusN10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZus10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusN9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZus9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusN8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZus8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusN7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZus7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusN6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZus6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusN5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZus5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusN4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZus4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusN3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZus3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusN2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZus2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusN1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZus1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.txtBemerkungSuche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSuchBem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        CType(Me.txtPfadDokumente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrdner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.ucSeite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTrackBarPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanelPreiview.ClientArea.ResumeLayout(False)
        Me.UltraPanelPreiview.ClientArea.PerformLayout()
        Me.UltraPanelPreiview.ResumeLayout(False)
        CType(Me.cb1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        CType(Me.txtCode5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3UAdr.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        CType(Me.txtSucheText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSucheCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.DsAdressen1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
