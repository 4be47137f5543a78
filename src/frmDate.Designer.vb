<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDenumire = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtNrRegCom = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtCIF = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtSediul = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtJudetul = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtCapitalSocial = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtPunctDeLucru = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtAlteInformatii = New System.Windows.Forms.TextBox
        Me.chkPlatitorTVA = New System.Windows.Forms.CheckBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtIBAN1 = New System.Windows.Forms.TextBox
        Me.txtBanca1 = New System.Windows.Forms.TextBox
        Me.txtValuta1 = New System.Windows.Forms.TextBox
        Me.txtIBAN2 = New System.Windows.Forms.TextBox
        Me.txtBanca2 = New System.Windows.Forms.TextBox
        Me.txtValuta2 = New System.Windows.Forms.TextBox
        Me.txtIBAN3 = New System.Windows.Forms.TextBox
        Me.txtBanca3 = New System.Windows.Forms.TextBox
        Me.txtValuta3 = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbA4 = New System.Windows.Forms.RadioButton
        Me.rbA5 = New System.Windows.Forms.RadioButton
        Me.rbA7 = New System.Windows.Forms.RadioButton
        Me.chkChitPagNou = New System.Windows.Forms.CheckBox
        Me.chkTipDoarLEI = New System.Windows.Forms.CheckBox
        Me.chkTipEchivLEI = New System.Windows.Forms.CheckBox
        Me.chkAfiseazaMoneda = New System.Windows.Forms.CheckBox
        Me.chkLinieDesp = New System.Windows.Forms.CheckBox
        Me.chkSpatiuDblMent = New System.Windows.Forms.CheckBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.nudNrLiniiText = New System.Windows.Forms.NumericUpDown
        Me.Label13 = New System.Windows.Forms.Label
        Me.lblCuloareText = New System.Windows.Forms.Label
        Me.btnCuloareText = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.lblCuloareLinii = New System.Windows.Forms.Label
        Me.btnCuloareLinii = New System.Windows.Forms.Button
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtLogo = New System.Windows.Forms.TextBox
        Me.btnLogo = New System.Windows.Forms.Button
        Me.btnStergeLogo = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtFundal = New System.Windows.Forms.TextBox
        Me.btnFundal = New System.Windows.Forms.Button
        Me.btnStergeFundal = New System.Windows.Forms.Button
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtSerieFacturi = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtNumarFacturi = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtSerieChitante = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtNumarChitante = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnRenunta = New System.Windows.Forms.Button
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nudNrLiniiText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(436, 282)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.chkPlatitorTVA)
        Me.TabPage1.Controls.Add(Me.txtAlteInformatii)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.txtPunctDeLucru)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.txtCapitalSocial)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.txtJudetul)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.txtSediul)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.txtCIF)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.txtNrRegCom)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.txtDenumire)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(428, 256)
        Me.TabPage1.Text = "Furnizor"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.txtValuta3)
        Me.TabPage2.Controls.Add(Me.txtBanca3)
        Me.TabPage2.Controls.Add(Me.txtIBAN3)
        Me.TabPage2.Controls.Add(Me.txtValuta2)
        Me.TabPage2.Controls.Add(Me.txtBanca2)
        Me.TabPage2.Controls.Add(Me.txtIBAN2)
        Me.TabPage2.Controls.Add(Me.txtValuta1)
        Me.TabPage2.Controls.Add(Me.txtBanca1)
        Me.TabPage2.Controls.Add(Me.txtIBAN1)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(428, 256)
        Me.TabPage2.Text = "Conturi"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.nudNrLiniiText)
        Me.TabPage3.Controls.Add(Me.Label12)
        Me.TabPage3.Controls.Add(Me.chkSpatiuDblMent)
        Me.TabPage3.Controls.Add(Me.chkLinieDesp)
        Me.TabPage3.Controls.Add(Me.chkAfiseazaMoneda)
        Me.TabPage3.Controls.Add(Me.chkTipEchivLEI)
        Me.TabPage3.Controls.Add(Me.chkTipDoarLEI)
        Me.TabPage3.Controls.Add(Me.chkChitPagNou)
        Me.TabPage3.Controls.Add(Me.GroupBox1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(428, 256)
        Me.TabPage3.Text = "Tipărire"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.btnStergeFundal)
        Me.TabPage4.Controls.Add(Me.btnFundal)
        Me.TabPage4.Controls.Add(Me.txtFundal)
        Me.TabPage4.Controls.Add(Me.Label16)
        Me.TabPage4.Controls.Add(Me.btnStergeLogo)
        Me.TabPage4.Controls.Add(Me.btnLogo)
        Me.TabPage4.Controls.Add(Me.txtLogo)
        Me.TabPage4.Controls.Add(Me.Label15)
        Me.TabPage4.Controls.Add(Me.btnCuloareLinii)
        Me.TabPage4.Controls.Add(Me.lblCuloareLinii)
        Me.TabPage4.Controls.Add(Me.Label14)
        Me.TabPage4.Controls.Add(Me.btnCuloareText)
        Me.TabPage4.Controls.Add(Me.lblCuloareText)
        Me.TabPage4.Controls.Add(Me.Label13)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(428, 256)
        Me.TabPage4.Text = "Aspect"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.txtNumarChitante)
        Me.TabPage5.Controls.Add(Me.Label20)
        Me.TabPage5.Controls.Add(Me.txtSerieChitante)
        Me.TabPage5.Controls.Add(Me.Label19)
        Me.TabPage5.Controls.Add(Me.txtNumarFacturi)
        Me.TabPage5.Controls.Add(Me.Label18)
        Me.TabPage5.Controls.Add(Me.txtSerieFacturi)
        Me.TabPage5.Controls.Add(Me.Label17)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(428, 256)
        Me.TabPage5.Text = "Numerotare"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Denumire:"
        '
        'txtDenumire
        '
        Me.txtDenumire.Location = New System.Drawing.Point(120, 15)
        Me.txtDenumire.Name = "txtDenumire"
        Me.txtDenumire.Size = New System.Drawing.Size(290, 20)
        Me.txtDenumire.TabIndex = 1
        Me.txtDenumire.Tag = "Denumire"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Nr. Reg. Com.:"
        '
        'txtNrRegCom
        '
        Me.txtNrRegCom.Location = New System.Drawing.Point(120, 41)
        Me.txtNrRegCom.Name = "txtNrRegCom"
        Me.txtNrRegCom.Size = New System.Drawing.Size(290, 20)
        Me.txtNrRegCom.TabIndex = 3
        Me.txtNrRegCom.Tag = "NrRegCom"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "CIF:"
        '
        'txtCIF
        '
        Me.txtCIF.Location = New System.Drawing.Point(120, 67)
        Me.txtCIF.Name = "txtCIF"
        Me.txtCIF.Size = New System.Drawing.Size(290, 20)
        Me.txtCIF.TabIndex = 5
        Me.txtCIF.Tag = "CIF"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Sediul:"
        '
        'txtSediul
        '
        Me.txtSediul.Location = New System.Drawing.Point(120, 93)
        Me.txtSediul.Name = "txtSediul"
        Me.txtSediul.Size = New System.Drawing.Size(290, 20)
        Me.txtSediul.TabIndex = 7
        Me.txtSediul.Tag = "Sediul"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 122)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Judeţul:"
        '
        'txtJudetul
        '
        Me.txtJudetul.Location = New System.Drawing.Point(120, 119)
        Me.txtJudetul.Name = "txtJudetul"
        Me.txtJudetul.Size = New System.Drawing.Size(290, 20)
        Me.txtJudetul.TabIndex = 9
        Me.txtJudetul.Tag = "Judetul"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 148)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Capital social:"
        '
        'txtCapitalSocial
        '
        Me.txtCapitalSocial.Location = New System.Drawing.Point(120, 145)
        Me.txtCapitalSocial.Name = "txtCapitalSocial"
        Me.txtCapitalSocial.Size = New System.Drawing.Size(290, 20)
        Me.txtCapitalSocial.TabIndex = 11
        Me.txtCapitalSocial.Tag = "CapitalSocial"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 174)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Punct de lucru:"
        '
        'txtPunctDeLucru
        '
        Me.txtPunctDeLucru.Location = New System.Drawing.Point(120, 171)
        Me.txtPunctDeLucru.Name = "txtPunctDeLucru"
        Me.txtPunctDeLucru.Size = New System.Drawing.Size(290, 20)
        Me.txtPunctDeLucru.TabIndex = 13
        Me.txtPunctDeLucru.Tag = "PunctDeLucru"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 200)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Alte informaţii:"
        '
        'txtAlteInformatii
        '
        Me.txtAlteInformatii.Location = New System.Drawing.Point(120, 197)
        Me.txtAlteInformatii.Name = "txtAlteInformatii"
        Me.txtAlteInformatii.Size = New System.Drawing.Size(290, 20)
        Me.txtAlteInformatii.TabIndex = 15
        Me.txtAlteInformatii.Tag = "AlteInformatii"
        '
        'chkPlatitorTVA
        '
        Me.chkPlatitorTVA.AutoSize = True
        Me.chkPlatitorTVA.Location = New System.Drawing.Point(120, 225)
        Me.chkPlatitorTVA.Name = "chkPlatitorTVA"
        Me.chkPlatitorTVA.Size = New System.Drawing.Size(110, 17)
        Me.chkPlatitorTVA.TabIndex = 16
        Me.chkPlatitorTVA.Tag = "bPlatitorTVA"
        Me.chkPlatitorTVA.Text = "Plătitor de TVA"
        Me.chkPlatitorTVA.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 14)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(24, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "IBAN"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(200, 14)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(30, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Banca"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(340, 14)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(36, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Valuta"
        '
        'txtIBAN1
        '
        Me.txtIBAN1.Location = New System.Drawing.Point(12, 32)
        Me.txtIBAN1.Name = "txtIBAN1"
        Me.txtIBAN1.Size = New System.Drawing.Size(180, 20)
        Me.txtIBAN1.TabIndex = 3
        Me.txtIBAN1.Tag = "IBAN1"
        '
        'txtBanca1
        '
        Me.txtBanca1.Location = New System.Drawing.Point(200, 32)
        Me.txtBanca1.Name = "txtBanca1"
        Me.txtBanca1.Size = New System.Drawing.Size(132, 20)
        Me.txtBanca1.TabIndex = 4
        Me.txtBanca1.Tag = "Banca1"
        '
        'txtValuta1
        '
        Me.txtValuta1.Location = New System.Drawing.Point(340, 32)
        Me.txtValuta1.Name = "txtValuta1"
        Me.txtValuta1.Size = New System.Drawing.Size(70, 20)
        Me.txtValuta1.TabIndex = 5
        Me.txtValuta1.Tag = "Valuta1"
        '
        'txtIBAN2
        '
        Me.txtIBAN2.Location = New System.Drawing.Point(12, 58)
        Me.txtIBAN2.Name = "txtIBAN2"
        Me.txtIBAN2.Size = New System.Drawing.Size(180, 20)
        Me.txtIBAN2.TabIndex = 6
        Me.txtIBAN2.Tag = "IBAN2"
        '
        'txtBanca2
        '
        Me.txtBanca2.Location = New System.Drawing.Point(200, 58)
        Me.txtBanca2.Name = "txtBanca2"
        Me.txtBanca2.Size = New System.Drawing.Size(132, 20)
        Me.txtBanca2.TabIndex = 7
        Me.txtBanca2.Tag = "Banca2"
        '
        'txtValuta2
        '
        Me.txtValuta2.Location = New System.Drawing.Point(340, 58)
        Me.txtValuta2.Name = "txtValuta2"
        Me.txtValuta2.Size = New System.Drawing.Size(70, 20)
        Me.txtValuta2.TabIndex = 8
        Me.txtValuta2.Tag = "Valuta2"
        '
        'txtIBAN3
        '
        Me.txtIBAN3.Location = New System.Drawing.Point(12, 84)
        Me.txtIBAN3.Name = "txtIBAN3"
        Me.txtIBAN3.Size = New System.Drawing.Size(180, 20)
        Me.txtIBAN3.TabIndex = 9
        Me.txtIBAN3.Tag = "IBAN3"
        '
        'txtBanca3
        '
        Me.txtBanca3.Location = New System.Drawing.Point(200, 84)
        Me.txtBanca3.Name = "txtBanca3"
        Me.txtBanca3.Size = New System.Drawing.Size(132, 20)
        Me.txtBanca3.TabIndex = 10
        Me.txtBanca3.Tag = "Banca3"
        '
        'txtValuta3
        '
        Me.txtValuta3.Location = New System.Drawing.Point(340, 84)
        Me.txtValuta3.Name = "txtValuta3"
        Me.txtValuta3.Size = New System.Drawing.Size(70, 20)
        Me.txtValuta3.TabIndex = 11
        Me.txtValuta3.Tag = "Valuta3"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbA7)
        Me.GroupBox1.Controls.Add(Me.rbA5)
        Me.GroupBox1.Controls.Add(Me.rbA4)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(398, 48)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dimensiune factură / chitanţă"
        '
        'rbA4
        '
        Me.rbA4.AutoSize = True
        Me.rbA4.Location = New System.Drawing.Point(15, 20)
        Me.rbA4.Name = "rbA4"
        Me.rbA4.Size = New System.Drawing.Size(38, 17)
        Me.rbA4.TabIndex = 0
        Me.rbA4.TabStop = True
        Me.rbA4.Text = "A4"
        Me.rbA4.UseVisualStyleBackColor = True
        '
        'rbA5
        '
        Me.rbA5.AutoSize = True
        Me.rbA5.Location = New System.Drawing.Point(120, 20)
        Me.rbA5.Name = "rbA5"
        Me.rbA5.Size = New System.Drawing.Size(38, 17)
        Me.rbA5.TabIndex = 1
        Me.rbA5.TabStop = True
        Me.rbA5.Text = "A5"
        Me.rbA5.UseVisualStyleBackColor = True
        '
        'rbA7
        '
        Me.rbA7.AutoSize = True
        Me.rbA7.Location = New System.Drawing.Point(225, 20)
        Me.rbA7.Name = "rbA7"
        Me.rbA7.Size = New System.Drawing.Size(38, 17)
        Me.rbA7.TabIndex = 2
        Me.rbA7.TabStop = True
        Me.rbA7.Text = "A7"
        Me.rbA7.UseVisualStyleBackColor = True
        '
        'chkChitPagNou
        '
        Me.chkChitPagNou.AutoSize = True
        Me.chkChitPagNou.Location = New System.Drawing.Point(15, 68)
        Me.chkChitPagNou.Name = "chkChitPagNou"
        Me.chkChitPagNou.Size = New System.Drawing.Size(158, 17)
        Me.chkChitPagNou.TabIndex = 1
        Me.chkChitPagNou.Tag = "bChitPagNou"
        Me.chkChitPagNou.Text = "Chitanţa pe pagină nouă"
        Me.chkChitPagNou.UseVisualStyleBackColor = True
        '
        'chkTipDoarLEI
        '
        Me.chkTipDoarLEI.AutoSize = True
        Me.chkTipDoarLEI.Location = New System.Drawing.Point(15, 92)
        Me.chkTipDoarLEI.Name = "chkTipDoarLEI"
        Me.chkTipDoarLEI.Size = New System.Drawing.Size(146, 17)
        Me.chkTipDoarLEI.TabIndex = 2
        Me.chkTipDoarLEI.Tag = "bTipDoarLEI"
        Me.chkTipDoarLEI.Text = "Tipăreşte doar în LEI"
        Me.chkTipDoarLEI.UseVisualStyleBackColor = True
        '
        'chkTipEchivLEI
        '
        Me.chkTipEchivLEI.AutoSize = True
        Me.chkTipEchivLEI.Location = New System.Drawing.Point(15, 116)
        Me.chkTipEchivLEI.Name = "chkTipEchivLEI"
        Me.chkTipEchivLEI.Size = New System.Drawing.Size(194, 17)
        Me.chkTipEchivLEI.TabIndex = 3
        Me.chkTipEchivLEI.Tag = "bTipEchivLEI"
        Me.chkTipEchivLEI.Text = "Tipăreşte echivalentul în LEI"
        Me.chkTipEchivLEI.UseVisualStyleBackColor = True
        '
        'chkAfiseazaMoneda
        '
        Me.chkAfiseazaMoneda.AutoSize = True
        Me.chkAfiseazaMoneda.Location = New System.Drawing.Point(15, 140)
        Me.chkAfiseazaMoneda.Name = "chkAfiseazaMoneda"
        Me.chkAfiseazaMoneda.Size = New System.Drawing.Size(176, 17)
        Me.chkAfiseazaMoneda.TabIndex = 4
        Me.chkAfiseazaMoneda.Tag = "bAfiseazaMonedaPeFactura"
        Me.chkAfiseazaMoneda.Text = "Afişează moneda pe factură"
        Me.chkAfiseazaMoneda.UseVisualStyleBackColor = True
        '
        'chkLinieDesp
        '
        Me.chkLinieDesp.AutoSize = True
        Me.chkLinieDesp.Location = New System.Drawing.Point(15, 164)
        Me.chkLinieDesp.Name = "chkLinieDesp"
        Me.chkLinieDesp.Size = New System.Drawing.Size(218, 17)
        Me.chkLinieDesp.TabIndex = 5
        Me.chkLinieDesp.Tag = "bLinieDesp"
        Me.chkLinieDesp.Text = "Linii despărţitoare între produse"
        Me.chkLinieDesp.UseVisualStyleBackColor = True
        '
        'chkSpatiuDblMent
        '
        Me.chkSpatiuDblMent.AutoSize = True
        Me.chkSpatiuDblMent.Location = New System.Drawing.Point(15, 188)
        Me.chkSpatiuDblMent.Name = "chkSpatiuDblMent"
        Me.chkSpatiuDblMent.Size = New System.Drawing.Size(164, 17)
        Me.chkSpatiuDblMent.TabIndex = 6
        Me.chkSpatiuDblMent.Tag = "bSpatiuDblMent"
        Me.chkSpatiuDblMent.Text = "Spaţiu dublu la menţiuni"
        Me.chkSpatiuDblMent.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 214)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(156, 13)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "Rânduri de text pe produs:"
        '
        'nudNrLiniiText
        '
        Me.nudNrLiniiText.Location = New System.Drawing.Point(170, 212)
        Me.nudNrLiniiText.Maximum = New Decimal(New Integer() {17, 0, 0, 0})
        Me.nudNrLiniiText.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudNrLiniiText.Name = "nudNrLiniiText"
        Me.nudNrLiniiText.Size = New System.Drawing.Size(50, 20)
        Me.nudNrLiniiText.TabIndex = 8
        Me.nudNrLiniiText.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(78, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Culoare text:"
        '
        'lblCuloareText
        '
        Me.lblCuloareText.BackColor = System.Drawing.Color.Black
        Me.lblCuloareText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCuloareText.Location = New System.Drawing.Point(120, 15)
        Me.lblCuloareText.Name = "lblCuloareText"
        Me.lblCuloareText.Size = New System.Drawing.Size(40, 20)
        Me.lblCuloareText.TabIndex = 1
        Me.lblCuloareText.Tag = ""
        '
        'btnCuloareText
        '
        Me.btnCuloareText.Location = New System.Drawing.Point(170, 14)
        Me.btnCuloareText.Name = "btnCuloareText"
        Me.btnCuloareText.Size = New System.Drawing.Size(75, 23)
        Me.btnCuloareText.TabIndex = 2
        Me.btnCuloareText.Text = "Alege..."
        Me.btnCuloareText.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 48)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(84, 13)
        Me.Label14.TabIndex = 3
        Me.Label14.Text = "Culoare linii:"
        '
        'lblCuloareLinii
        '
        Me.lblCuloareLinii.BackColor = System.Drawing.Color.Black
        Me.lblCuloareLinii.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCuloareLinii.Location = New System.Drawing.Point(120, 45)
        Me.lblCuloareLinii.Name = "lblCuloareLinii"
        Me.lblCuloareLinii.Size = New System.Drawing.Size(40, 20)
        Me.lblCuloareLinii.TabIndex = 4
        Me.lblCuloareLinii.Tag = ""
        '
        'btnCuloareLinii
        '
        Me.btnCuloareLinii.Location = New System.Drawing.Point(170, 44)
        Me.btnCuloareLinii.Name = "btnCuloareLinii"
        Me.btnCuloareLinii.Size = New System.Drawing.Size(75, 23)
        Me.btnCuloareLinii.TabIndex = 5
        Me.btnCuloareLinii.Text = "Alege..."
        Me.btnCuloareLinii.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(12, 88)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(30, 13)
        Me.Label15.TabIndex = 6
        Me.Label15.Text = "Logo:"
        '
        'txtLogo
        '
        Me.txtLogo.Location = New System.Drawing.Point(120, 85)
        Me.txtLogo.Name = "txtLogo"
        Me.txtLogo.ReadOnly = True
        Me.txtLogo.Size = New System.Drawing.Size(190, 20)
        Me.txtLogo.TabIndex = 7
        '
        'btnLogo
        '
        Me.btnLogo.Location = New System.Drawing.Point(316, 84)
        Me.btnLogo.Name = "btnLogo"
        Me.btnLogo.Size = New System.Drawing.Size(30, 23)
        Me.btnLogo.TabIndex = 8
        Me.btnLogo.Text = "..."
        Me.btnLogo.UseVisualStyleBackColor = True
        '
        'btnStergeLogo
        '
        Me.btnStergeLogo.Location = New System.Drawing.Point(350, 84)
        Me.btnStergeLogo.Name = "btnStergeLogo"
        Me.btnStergeLogo.Size = New System.Drawing.Size(60, 23)
        Me.btnStergeLogo.TabIndex = 9
        Me.btnStergeLogo.Text = "Şterge"
        Me.btnStergeLogo.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(12, 118)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(42, 13)
        Me.Label16.TabIndex = 10
        Me.Label16.Text = "Fundal:"
        '
        'txtFundal
        '
        Me.txtFundal.Location = New System.Drawing.Point(120, 115)
        Me.txtFundal.Name = "txtFundal"
        Me.txtFundal.ReadOnly = True
        Me.txtFundal.Size = New System.Drawing.Size(190, 20)
        Me.txtFundal.TabIndex = 11
        '
        'btnFundal
        '
        Me.btnFundal.Location = New System.Drawing.Point(316, 114)
        Me.btnFundal.Name = "btnFundal"
        Me.btnFundal.Size = New System.Drawing.Size(30, 23)
        Me.btnFundal.TabIndex = 12
        Me.btnFundal.Text = "..."
        Me.btnFundal.UseVisualStyleBackColor = True
        '
        'btnStergeFundal
        '
        Me.btnStergeFundal.Location = New System.Drawing.Point(350, 114)
        Me.btnStergeFundal.Name = "btnStergeFundal"
        Me.btnStergeFundal.Size = New System.Drawing.Size(60, 23)
        Me.btnStergeFundal.TabIndex = 13
        Me.btnStergeFundal.Text = "Şterge"
        Me.btnStergeFundal.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(12, 18)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(84, 13)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Serie facturi:"
        '
        'txtSerieFacturi
        '
        Me.txtSerieFacturi.Location = New System.Drawing.Point(150, 15)
        Me.txtSerieFacturi.Name = "txtSerieFacturi"
        Me.txtSerieFacturi.Size = New System.Drawing.Size(100, 20)
        Me.txtSerieFacturi.TabIndex = 1
        Me.txtSerieFacturi.Tag = "sSerieFacturi"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(12, 44)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(132, 13)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "Număr iniţial facturi:"
        '
        'txtNumarFacturi
        '
        Me.txtNumarFacturi.Location = New System.Drawing.Point(150, 41)
        Me.txtNumarFacturi.Name = "txtNumarFacturi"
        Me.txtNumarFacturi.Size = New System.Drawing.Size(100, 20)
        Me.txtNumarFacturi.TabIndex = 3
        Me.txtNumarFacturi.Tag = "nNumarFacturi"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(12, 70)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(90, 13)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "Serie chitanţe:"
        '
        'txtSerieChitante
        '
        Me.txtSerieChitante.Location = New System.Drawing.Point(150, 67)
        Me.txtSerieChitante.Name = "txtSerieChitante"
        Me.txtSerieChitante.Size = New System.Drawing.Size(100, 20)
        Me.txtSerieChitante.TabIndex = 5
        Me.txtSerieChitante.Tag = "sSerieChitante"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(12, 96)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(138, 13)
        Me.Label20.TabIndex = 6
        Me.Label20.Text = "Număr iniţial chitanţe:"
        '
        'txtNumarChitante
        '
        Me.txtNumarChitante.Location = New System.Drawing.Point(150, 93)
        Me.txtNumarChitante.Name = "txtNumarChitante"
        Me.txtNumarChitante.Size = New System.Drawing.Size(100, 20)
        Me.txtNumarChitante.TabIndex = 7
        Me.txtNumarChitante.Tag = "nNumarChitante"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(292, 304)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnRenunta
        '
        Me.btnRenunta.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnRenunta.Location = New System.Drawing.Point(373, 304)
        Me.btnRenunta.Name = "btnRenunta"
        Me.btnRenunta.Size = New System.Drawing.Size(75, 23)
        Me.btnRenunta.TabIndex = 2
        Me.btnRenunta.Text = "&Renunţă"
        Me.btnRenunta.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Imagini|*.bmp;*.gif;*.jpg;*.jpeg;*.png;*.tif;*.tiff;*.wmf;*.emf|Toate fişierele|*.*"
        Me.OpenFileDialog1.Title = "Alegeţi imaginea"
        '
        'frmDate
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnRenunta
        Me.ClientSize = New System.Drawing.Size(460, 339)
        Me.Controls.Add(Me.btnRenunta)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configurare"
        CType(Me.nudNrLiniiText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDenumire As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNrRegCom As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCIF As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSediul As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtJudetul As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCapitalSocial As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPunctDeLucru As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtAlteInformatii As System.Windows.Forms.TextBox
    Friend WithEvents chkPlatitorTVA As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtIBAN1 As System.Windows.Forms.TextBox
    Friend WithEvents txtBanca1 As System.Windows.Forms.TextBox
    Friend WithEvents txtValuta1 As System.Windows.Forms.TextBox
    Friend WithEvents txtIBAN2 As System.Windows.Forms.TextBox
    Friend WithEvents txtBanca2 As System.Windows.Forms.TextBox
    Friend WithEvents txtValuta2 As System.Windows.Forms.TextBox
    Friend WithEvents txtIBAN3 As System.Windows.Forms.TextBox
    Friend WithEvents txtBanca3 As System.Windows.Forms.TextBox
    Friend WithEvents txtValuta3 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbA4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbA5 As System.Windows.Forms.RadioButton
    Friend WithEvents rbA7 As System.Windows.Forms.RadioButton
    Friend WithEvents chkChitPagNou As System.Windows.Forms.CheckBox
    Friend WithEvents chkTipDoarLEI As System.Windows.Forms.CheckBox
    Friend WithEvents chkTipEchivLEI As System.Windows.Forms.CheckBox
    Friend WithEvents chkAfiseazaMoneda As System.Windows.Forms.CheckBox
    Friend WithEvents chkLinieDesp As System.Windows.Forms.CheckBox
    Friend WithEvents chkSpatiuDblMent As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents nudNrLiniiText As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblCuloareText As System.Windows.Forms.Label
    Friend WithEvents btnCuloareText As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblCuloareLinii As System.Windows.Forms.Label
    Friend WithEvents btnCuloareLinii As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtLogo As System.Windows.Forms.TextBox
    Friend WithEvents btnLogo As System.Windows.Forms.Button
    Friend WithEvents btnStergeLogo As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtFundal As System.Windows.Forms.TextBox
    Friend WithEvents btnFundal As System.Windows.Forms.Button
    Friend WithEvents btnStergeFundal As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtSerieFacturi As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtNumarFacturi As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtSerieChitante As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtNumarChitante As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnRenunta As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
