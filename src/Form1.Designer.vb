Partial Class Form1
    Inherits System.Windows.Forms.Form

    Public WithEvents _Text8_0 As System.Windows.Forms.TextBox
    Public WithEvents Text23 As System.Windows.Forms.TextBox
    Public WithEvents Text24 As System.Windows.Forms.TextBox
    Public WithEvents Frame14 As System.Windows.Forms.GroupBox
    Public WithEvents Combo6 As System.Windows.Forms.ComboBox
    Public WithEvents _Label6_2 As System.Windows.Forms.Label
    Public WithEvents Frame9 As System.Windows.Forms.GroupBox
    Public WithEvents _Text2_5 As System.Windows.Forms.TextBox
    Public WithEvents _Text2_4 As System.Windows.Forms.TextBox
    Public WithEvents _Text2_3 As System.Windows.Forms.TextBox
    Public WithEvents Label33 As System.Windows.Forms.Label
    Public WithEvents Label32 As System.Windows.Forms.Label
    Public WithEvents Label31 As System.Windows.Forms.Label
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents _Text2_24 As System.Windows.Forms.TextBox
    Public WithEvents _Text2_25 As System.Windows.Forms.TextBox
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox
    Public WithEvents _Text1_20 As System.Windows.Forms.TextBox
    Public WithEvents _Text1_1 As System.Windows.Forms.TextBox
    Public WithEvents _Text1_2 As System.Windows.Forms.TextBox
    Public WithEvents _Label6_8 As System.Windows.Forms.Label
    Public WithEvents _Label6_7 As System.Windows.Forms.Label
    Public WithEvents _Label6_6 As System.Windows.Forms.Label
    Public WithEvents _Label6_5 As System.Windows.Forms.Label
    Public WithEvents _Label6_4 As System.Windows.Forms.Label
    Public WithEvents _Label6_3 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents _Label6_0 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents _Label3_15 As System.Windows.Forms.Label
    Public WithEvents _Label3_1 As System.Windows.Forms.Label
    Public WithEvents _Label3_2 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents P1 As System.Windows.Forms.Panel
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents _t1_17 As System.Windows.Forms.TextBox
    ' Command14 "Схема": the wall's scheme in Form_gr.
    Public WithEvents Command14 As System.Windows.Forms.Button
    ' Command10: no job the code implies; hidden.
    Public WithEvents Command10 As System.Windows.Forms.Button
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    ' Command13: no job the code implies; hidden.
    Public WithEvents Command13 As System.Windows.Forms.Button
    ' Command12: no job the code implies; hidden.
    Public WithEvents Command12 As System.Windows.Forms.Button
    Public WithEvents _t1_22 As System.Windows.Forms.TextBox
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents _t1_21 As System.Windows.Forms.TextBox
    Public WithEvents Label30 As System.Windows.Forms.Label
    Public WithEvents Label29 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents ms1 As AxMSFlexGridLib.AxMSFlexGrid
    Public WithEvents txtKey As System.Windows.Forms.TextBox
    Public WithEvents txtSubkey As System.Windows.Forms.TextBox
    Public WithEvents Text18 As System.Windows.Forms.TextBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents t2 As System.Windows.Forms.RichTextBox
    Public WithEvents lblValue As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Timer13 As System.Windows.Forms.Timer
    Public WithEvents Check3 As System.Windows.Forms.CheckBox
    Public WithEvents _t1_29 As System.Windows.Forms.TextBox
    Public WithEvents Text21 As System.Windows.Forms.TextBox
    Public WithEvents Text20 As System.Windows.Forms.TextBox
    Public WithEvents Combo3 As System.Windows.Forms.ComboBox
    Public WithEvents _t1_28 As System.Windows.Forms.TextBox
    Public WithEvents _t1_27 As System.Windows.Forms.TextBox
    Public WithEvents _t1_26 As System.Windows.Forms.TextBox
    Public WithEvents _t1_25 As System.Windows.Forms.TextBox
    Public WithEvents _t1_18 As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.getfileOpen = New System.Windows.Forms.OpenFileDialog()
        Me.getfileSave = New System.Windows.Forms.SaveFileDialog()
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.f = New System.Windows.Forms.ToolStripMenuItem
        Me.o = New System.Windows.Forms.ToolStripMenuItem
        Me.sohr = New System.Windows.Forms.ToolStripMenuItem
        Me.sohrk = New System.Windows.Forms.ToolStripMenuItem
        Me.m_papka = New System.Windows.Forms.ToolStripMenuItem
        Me.m_raschet = New System.Windows.Forms.ToolStripMenuItem
        Me.m_krep = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.m_sdvig = New System.Windows.Forms.ToolStripMenuItem
        Me.lin1 = New System.Windows.Forms.ToolStripMenuItem
        Me.lin2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.m_teoriya = New System.Windows.Forms.ToolStripMenuItem
        Me.m_sdvig_ydk = New System.Windows.Forms.ToolStripMenuItem
        Me.m_yc = New System.Windows.Forms.ToolStripMenuItem
        Me.m_yc1 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_yc2 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_yc3 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_yc4 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_yc5 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_yc6 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_yn = New System.Windows.Forms.ToolStripMenuItem
        Me.m_geotegh1 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_geotegh2 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_geotegh3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.m_yn12 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_yn115 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_yn11 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_trenie = New System.Windows.Forms.ToolStripMenuItem
        Me.m_f025 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_f03 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_f035 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_f04 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_f045 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_f05 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_f055 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_f06 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_f065 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_f07 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_f075 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.m_fi1 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_dop = New System.Windows.Forms.ToolStripMenuItem
        Me.m_q_opt = New System.Windows.Forms.ToolStripMenuItem
        Me.m_spravka_q = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.m_otpor = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.m_ves_betona = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.m_bez_ml = New System.Windows.Forms.ToolStripMenuItem
        Me.m_spravka_ml = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.m_e0 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_e1 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_e2 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_spravka_e0 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.stgl = New System.Windows.Forms.ToolStripMenuItem
        Me.stgl1 = New System.Windows.Forms.ToolStripMenuItem
        Me.stgl2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.m_oprokid = New System.Windows.Forms.ToolStripMenuItem
        Me.erer = New System.Windows.Forms.ToolStripMenuItem
        Me.m_spravka_oprokid = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_bok_pos = New System.Windows.Forms.ToolStripMenuItem
        Me.m_bok_sp = New System.Windows.Forms.ToolStripMenuItem
        Me.m_seism = New System.Windows.Forms.ToolStripMenuItem
        Me._sem_1 = New System.Windows.Forms.ToolStripMenuItem
        Me._sem_2 = New System.Windows.Forms.ToolStripMenuItem
        Me._sem_3 = New System.Windows.Forms.ToolStripMenuItem
        Me._sem_4 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_tr = New System.Windows.Forms.ToolStripMenuItem
        Me.m_shirina_nepr = New System.Windows.Forms.ToolStripMenuItem
        Me.m_shirina_prod = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator
        Me.m_kf_nagr = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator
        Me.kprklkf1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator
        Me.m_tr_raschet = New System.Windows.Forms.ToolStripMenuItem
        Me.m_sp = New System.Windows.Forms.ToolStripMenuItem
        Me.m_sp1 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_sp2 = New System.Windows.Forms.ToolStripMenuItem
        Me.spra1 = New System.Windows.Forms.ToolStripMenuItem
        Me.spra = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator
        Me.opr = New System.Windows.Forms.ToolStripMenuItem
        Me.m_sait = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator
        Me.m_obnov = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.m_info_lic = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.m_proxy = New System.Windows.Forms.ToolStripMenuItem
        Me.kl = New System.Windows.Forms.ToolStripMenuItem
        Me.m_kl_ish = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.m_kl_loc = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.m_kl_reg = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.m_kl_dir = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.Frame8 = New System.Windows.Forms.GroupBox
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Frame11 = New System.Windows.Forms.GroupBox
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.P1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me._t1_0 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me._t1_1 = New System.Windows.Forms.TextBox
        Me._Label3_0 = New System.Windows.Forms.Label
        Me._t1_2 = New System.Windows.Forms.TextBox
        Me._t1_3 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me._t1_4 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me._t1_8 = New System.Windows.Forms.TextBox
        Me._t1_7 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me._t1_5 = New System.Windows.Forms.TextBox
        Me._t1_23 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Combo3 = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me._t1_6 = New System.Windows.Forms.TextBox
        Me._t1_24 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Text20 = New System.Windows.Forms.TextBox
        Me.Text21 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me._t1_9 = New System.Windows.Forms.TextBox
        Me._t1_25 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me._t1_26 = New System.Windows.Forms.TextBox
        Me._t1_11 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me._t1_27 = New System.Windows.Forms.TextBox
        Me._t1_28 = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me._t1_10 = New System.Windows.Forms.TextBox
        Me.Command9 = New System.Windows.Forms.Button
        Me._Label6_1 = New System.Windows.Forms.Label
        Me._t1_12 = New System.Windows.Forms.TextBox
        Me.Check3 = New System.Windows.Forms.CheckBox
        Me.Label35 = New System.Windows.Forms.Label
        Me._t1_29 = New System.Windows.Forms.TextBox
        Me.Check2 = New System.Windows.Forms.CheckBox
        Me.Label16 = New System.Windows.Forms.Label
        Me._t1_17 = New System.Windows.Forms.TextBox
        Me._t1_19 = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me._t1_18 = New System.Windows.Forms.TextBox
        Me._t1_20 = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me._Text2_0 = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Text3 = New System.Windows.Forms.TextBox
        Me.Text4 = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Text5 = New System.Windows.Forms.TextBox
        Me.Text6 = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.tb1 = New System.Windows.Forms.TextBox
        Me.Command11 = New System.Windows.Forms.Button
        Me.Label34 = New System.Windows.Forms.Label
        Me.tb2 = New System.Windows.Forms.TextBox
        Me.tb3 = New System.Windows.Forms.TextBox
        Me.Command3 = New System.Windows.Forms.Button
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command4 = New System.Windows.Forms.Button
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me._t1_13 = New System.Windows.Forms.TextBox
        Me._t1_14 = New System.Windows.Forms.TextBox
        Me._t1_15 = New System.Windows.Forms.TextBox
        Me._t1_16 = New System.Windows.Forms.TextBox
        Me.Label43 = New System.Windows.Forms.Label
        Me._Label3_3 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Command5 = New System.Windows.Forms.Button
        Me.Command6 = New System.Windows.Forms.Button
        Me.File1 = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
        Me.Dir1 = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox
        Me.ms1 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.Label29 = New System.Windows.Forms.Label
        Me._t1_21 = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.Frame6 = New System.Windows.Forms.GroupBox
        Me.Command14 = New System.Windows.Forms.Button
        Me.Command10 = New System.Windows.Forms.Button
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me._t1_22 = New System.Windows.Forms.TextBox
        Me.Command12 = New System.Windows.Forms.Button
        Me.Command13 = New System.Windows.Forms.Button
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.t2 = New System.Windows.Forms.RichTextBox
        Me.txtKey = New System.Windows.Forms.TextBox
        Me.txtSubkey = New System.Windows.Forms.TextBox
        Me.Text18 = New System.Windows.Forms.TextBox
        Me.lblValue = New System.Windows.Forms.Label
        Me.Frame13 = New System.Windows.Forms.GroupBox
        Me.Label40 = New System.Windows.Forms.Label
        Me._Text2_6 = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me._Text2_9 = New System.Windows.Forms.TextBox
        Me.Label38 = New System.Windows.Forms.Label
        Me._Text2_7 = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me._Text2_10 = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me._Text2_8 = New System.Windows.Forms.TextBox
        Me.Frame10 = New System.Windows.Forms.GroupBox
        Me._Text22_0 = New System.Windows.Forms.TextBox
        Me._Text22_1 = New System.Windows.Forms.TextBox
        Me._Text22_2 = New System.Windows.Forms.TextBox
        Me._Text22_3 = New System.Windows.Forms.TextBox
        Me._Text22_4 = New System.Windows.Forms.TextBox
        Me._Text22_5 = New System.Windows.Forms.TextBox
        Me._Text22_6 = New System.Windows.Forms.TextBox
        Me._Text22_7 = New System.Windows.Forms.TextBox
        Me._Text22_8 = New System.Windows.Forms.TextBox
        Me._Text1_0 = New System.Windows.Forms.TextBox
        Me.Frame12 = New System.Windows.Forms.GroupBox
        Me.Image5 = New System.Windows.Forms.PictureBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.Image2 = New System.Windows.Forms.PictureBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Combo1 = New System.Windows.Forms.ComboBox
        Me.Label24 = New System.Windows.Forms.Label
        Me._Text2_24 = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me._Text2_25 = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Combo2 = New System.Windows.Forms.ComboBox
        Me.Label27 = New System.Windows.Forms.Label
        Me._Text1_20 = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Frame9 = New System.Windows.Forms.GroupBox
        Me._Label6_2 = New System.Windows.Forms.Label
        Me.Combo6 = New System.Windows.Forms.ComboBox
        Me.Frame7 = New System.Windows.Forms.GroupBox
        Me.Label31 = New System.Windows.Forms.Label
        Me._Text2_3 = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me._Text2_4 = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me._Text2_5 = New System.Windows.Forms.TextBox
        Me.Op1 = New System.Windows.Forms.RadioButton
        Me.Op2 = New System.Windows.Forms.RadioButton
        Me.Combo4 = New System.Windows.Forms.ComboBox
        Me.Combo5 = New System.Windows.Forms.ComboBox
        Me.Combo7 = New System.Windows.Forms.ComboBox
        Me.Combo8 = New System.Windows.Forms.ComboBox
        Me.Combo9 = New System.Windows.Forms.ComboBox
        Me.Combo10 = New System.Windows.Forms.ComboBox
        Me._Label6_3 = New System.Windows.Forms.Label
        Me.Text10 = New System.Windows.Forms.TextBox
        Me.Text9 = New System.Windows.Forms.TextBox
        Me._Label6_4 = New System.Windows.Forms.Label
        Me.Text11 = New System.Windows.Forms.TextBox
        Me.Text16 = New System.Windows.Forms.TextBox
        Me._Label6_5 = New System.Windows.Forms.Label
        Me.Text7 = New System.Windows.Forms.TextBox
        Me._Text8_1 = New System.Windows.Forms.TextBox
        Me._Label6_6 = New System.Windows.Forms.Label
        Me.Text12 = New System.Windows.Forms.TextBox
        Me.Text17 = New System.Windows.Forms.TextBox
        Me._Label6_7 = New System.Windows.Forms.Label
        Me.Text15 = New System.Windows.Forms.TextBox
        Me.Text14 = New System.Windows.Forms.TextBox
        Me.Frame14 = New System.Windows.Forms.GroupBox
        Me._Text8_0 = New System.Windows.Forms.TextBox
        Me._Text8_2 = New System.Windows.Forms.TextBox
        Me._Text8_3 = New System.Windows.Forms.TextBox
        Me.Text23 = New System.Windows.Forms.TextBox
        Me.Text24 = New System.Windows.Forms.TextBox
        Me.Command8 = New System.Windows.Forms.Button
        Me.Command7 = New System.Windows.Forms.Button
        Me._Text2_1 = New System.Windows.Forms.TextBox
        Me._Text2_2 = New System.Windows.Forms.TextBox
        Me._Text2_29 = New System.Windows.Forms.TextBox
        Me.Text13 = New System.Windows.Forms.TextBox
        Me._Text1_1 = New System.Windows.Forms.TextBox
        Me._Text1_2 = New System.Windows.Forms.TextBox
        Me._Label6_0 = New System.Windows.Forms.Label
        Me._Label6_8 = New System.Windows.Forms.Label
        Me._Label3_1 = New System.Windows.Forms.Label
        Me._Label3_2 = New System.Windows.Forms.Label
        Me._Label3_15 = New System.Windows.Forms.Label
        Me.cboHKey = New System.Windows.Forms.ComboBox
        Me.Text19 = New System.Windows.Forms.TextBox
        Me.Command29 = New System.Windows.Forms.Button
        Me.Image3 = New System.Windows.Forms.PictureBox
        Me.Image4 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.pb1 = New System.Windows.Forms.ProgressBar
        Me.t1 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.Text1 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.Text2 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.Text8 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.Text22 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.Label3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label6 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.sem = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer6 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer7 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer8 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer9 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer10 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer11 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer12 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer13 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer14 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer33 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        ' MainMenu1: captions of the items the code names; items whose caption the code does not imply
        ' show their name.
        '
        Me.f.Name = "f"
        Me.f.Text = "Файл"
        Me.o.Name = "o"
        Me.o.Text = "Открыть..."
        Me.sohr.Name = "sohr"
        Me.sohr.Text = "Сохранить"
        Me.sohrk.Name = "sohrk"
        Me.sohrk.Text = "Сохранить как..."
        Me.m_papka.Name = "m_papka"
        Me.m_papka.Text = "Рабочая папка"
        Me.f.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.o, Me.sohr, Me.sohrk, Me.m_papka})
        Me.m_raschet.Name = "m_raschet"
        Me.m_raschet.Text = "Расчет"
        Me.m_krep.Name = "m_krep"
        Me.m_krep.Text = "Крепление котлована (шпунт, сваи)"
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.m_raschet.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_krep, Me.ToolStripSeparator7})
        Me.m_sdvig.Name = "m_sdvig"
        Me.m_sdvig.Text = "Сдвиг"
        Me.lin1.Name = "lin1"
        Me.lin1.Text = "По справочнику А.П. Величкина и В.Ш. Козлова"
        Me.lin2.Name = "lin2"
        Me.lin2.Text = "По справочному пособию к СНиП 2.09.03-85"
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.m_teoriya.Name = "m_teoriya"
        Me.m_teoriya.Text = "Теория расчета"
        Me.m_sdvig_ydk.Name = "m_sdvig_ydk"
        Me.m_sdvig_ydk.Text = "Без понижения φI (Ydk = 1) при cI > 0"
        Me.m_sdvig_ydk.CheckOnClick = True
        Me.m_sdvig.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lin1, Me.lin2, Me.ToolStripSeparator16, Me.m_teoriya, Me.m_sdvig_ydk})
        Me.m_yc.Name = "m_yc"
        Me.m_yc.Text = "γc"
        Me.m_yc1.Name = "m_yc1"
        Me.m_yc1.Text = "Нескальные грунты, γc = 1"
        Me.m_yc2.Name = "m_yc2"
        Me.m_yc2.Text = "Нескальные грунты, γc = 0.9"
        Me.m_yc3.Name = "m_yc3"
        Me.m_yc3.Text = "Нескальные грунты, γc = 0.85"
        Me.m_yc4.Name = "m_yc4"
        Me.m_yc4.Text = "Скальные грунты, γc = 1"
        Me.m_yc5.Name = "m_yc5"
        Me.m_yc5.Text = "Скальные грунты, γc = 0.9"
        Me.m_yc6.Name = "m_yc6"
        Me.m_yc6.Text = "Скальные грунты, γc = 0.8"
        Me.m_yc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_yc1, Me.m_yc2, Me.m_yc3, Me.m_yc4, Me.m_yc5, Me.m_yc6})
        Me.m_yn.Name = "m_yn"
        Me.m_yn.Text = "γn"
        Me.m_geotegh1.Name = "m_geotegh1"
        Me.m_geotegh1.Text = "γn = 1.1"
        Me.m_geotegh2.Name = "m_geotegh2"
        Me.m_geotegh2.Text = "γn = 1.15"
        Me.m_geotegh3.Name = "m_geotegh3"
        Me.m_geotegh3.Text = "γn = 1.2"
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.m_yn12.Name = "m_yn12"
        Me.m_yn12.Text = "γn = 1.2"
        Me.m_yn115.Name = "m_yn115"
        Me.m_yn115.Text = "γn = 1.15"
        Me.m_yn11.Name = "m_yn11"
        Me.m_yn11.Text = "γn = 1.1"
        Me.m_yn.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_geotegh1, Me.m_geotegh2, Me.m_geotegh3, Me.ToolStripSeparator8, Me.m_yn12, Me.m_yn115, Me.m_yn11})
        Me.m_trenie.Name = "m_trenie"
        Me.m_trenie.Text = "Коэффициент трения"
        Me.m_f025.Name = "m_f025"
        Me.m_f025.Text = "f = 0.25"
        Me.m_f03.Name = "m_f03"
        Me.m_f03.Text = "f = 0.3"
        Me.m_f035.Name = "m_f035"
        Me.m_f035.Text = "f = 0.35"
        Me.m_f04.Name = "m_f04"
        Me.m_f04.Text = "f = 0.4"
        Me.m_f045.Name = "m_f045"
        Me.m_f045.Text = "f = 0.45"
        Me.m_f05.Name = "m_f05"
        Me.m_f05.Text = "f = 0.5"
        Me.m_f055.Name = "m_f055"
        Me.m_f055.Text = "f = 0.55"
        Me.m_f06.Name = "m_f06"
        Me.m_f06.Text = "f = 0.6"
        Me.m_f065.Name = "m_f065"
        Me.m_f065.Text = "f = 0.65"
        Me.m_f07.Name = "m_f07"
        Me.m_f07.Text = "f = 0.7"
        Me.m_f075.Name = "m_f075"
        Me.m_f075.Text = "f = 0.75"
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.m_fi1.Name = "m_fi1"
        Me.m_fi1.Text = "f - другое значение"
        Me.m_trenie.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_f025, Me.m_f03, Me.m_f035, Me.m_f04, Me.m_f045, Me.m_f05, Me.m_f055, Me.m_f06, Me.m_f065, Me.m_f07, Me.m_f075, Me.ToolStripSeparator10, Me.m_fi1})
        Me.m_dop.Name = "m_dop"
        Me.m_dop.Text = "ДОПОЛНИТЕЛЬНО"
        Me.m_q_opt.Name = "m_q_opt"
        Me.m_q_opt.Text = "Учет проверки по Q при оптимизации"
        Me.m_spravka_q.Name = "m_spravka_q"
        Me.m_spravka_q.Text = "Справка"
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.m_otpor.Name = "m_otpor"
        Me.m_otpor.Text = "Учитывать отпор грунта перед стеной Pb2 при сдвиге"
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.m_ves_betona.Name = "m_ves_betona"
        Me.m_ves_betona.Text = "2.5 - Удельный вес бетона, т/м3"
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.m_bez_ml.Name = "m_bez_ml"
        Me.m_bez_ml.Text = "Не учитывать Мл и Qл в удерживающем моменте"
        Me.m_spravka_ml.Name = "m_spravka_ml"
        Me.m_spravka_ml.Text = "Справка"
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.m_e0.Name = "m_e0"
        Me.m_e0.Text = "E = 0"
        Me.m_e1.Name = "m_e1"
        Me.m_e1.Text = "E = arctg((B1+b)/(h2+h))"
        Me.m_e2.Name = "m_e2"
        Me.m_e2.Text = "E = arctg(B1/h2)"
        Me.m_spravka_e0.Name = "m_spravka_e0"
        Me.m_spravka_e0.Text = "Справка"
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.stgl.Name = "stgl"
        Me.stgl.Text = "δ = 0 (гладкая стена)"
        Me.stgl1.Name = "stgl1"
        Me.stgl1.Text = "δ = φ/2 (шероховатая стена)"
        Me.stgl2.Name = "stgl2"
        Me.stgl2.Text = "δ = φ (ступенчатая стена)"
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.m_oprokid.Name = "m_oprokid"
        Me.m_oprokid.Text = "Проверка на опрокидывание"
        Me.erer.Name = "erer"
        Me.erer.Text = "erer"
        Me.m_spravka_oprokid.Name = "m_spravka_oprokid"
        Me.m_spravka_oprokid.Text = "Справка"
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Text = "Боковое давление грунта"
        Me.m_bok_pos.Name = "m_bok_pos"
        Me.m_bok_pos.Text = "По справочному пособию (формула 4)"
        Me.m_bok_sp.Name = "m_bok_sp"
        Me.m_bok_sp.Text = "По СП 101.13330.2023"
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_bok_pos, Me.m_bok_sp})
        Me.m_dop.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_q_opt, Me.m_spravka_q, Me.ToolStripSeparator11, Me.m_otpor, Me.ToolStripSeparator12, Me.m_ves_betona, Me.ToolStripSeparator13, Me.m_bez_ml, Me.m_spravka_ml, Me.ToolStripSeparator14, Me.m_e0, Me.m_e1, Me.m_e2, Me.m_spravka_e0, Me.ToolStripSeparator15, Me.stgl, Me.stgl1, Me.stgl2, Me.ToolStripSeparator17, Me.m_oprokid, Me.erer, Me.m_spravka_oprokid, Me.ToolStripSeparator1, Me.ToolStripMenuItem1})
        Me.m_seism.Name = "m_seism"
        Me.m_seism.Text = "К1"
        Me._sem_1.Name = "_sem_1"
        Me._sem_1.Text = "К1 = 0"
        Me._sem_2.Name = "_sem_2"
        Me._sem_2.Text = "К1 = 0.05"
        Me._sem_3.Name = "_sem_3"
        Me._sem_3.Text = "К1 = 0.1"
        Me._sem_4.Name = "_sem_4"
        Me._sem_4.Text = "К1 = 0.2"
        Me.m_seism.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._sem_1, Me._sem_2, Me._sem_3, Me._sem_4})
        Me.m_tr.Name = "m_tr"
        Me.m_tr.Text = "Трещиностойкость"
        Me.m_shirina_nepr.Name = "m_shirina_nepr"
        Me.m_shirina_nepr.Text = "0.4 (мм) - Допустимая ширина непродолжительного раскрытия"
        Me.m_shirina_prod.Name = "m_shirina_prod"
        Me.m_shirina_prod.Text = "0.3 (мм) - Допустимая ширина продолжительного раскрытия"
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.m_kf_nagr.Name = "m_kf_nagr"
        Me.m_kf_nagr.Text = "1.15 - Коэффициент привидения расчетных нагрузок к нормативным"
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.kprklkf1.Name = "kprklkf1"
        Me.kprklkf1.Text = "kprklkf1"
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.m_tr_raschet.Name = "m_tr_raschet"
        Me.m_tr_raschet.Text = "Расчет по трещиностойкости"
        Me.m_sp.Name = "m_sp"
        Me.m_sp.Text = "Нормы"
        Me.m_sp1.Name = "m_sp1"
        Me.m_sp1.Text = "СП63.13330"
        Me.m_sp2.Name = "m_sp2"
        Me.m_sp2.Text = "СП52-101-2003"
        Me.m_sp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_sp1, Me.m_sp2})
        Me.m_tr.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_shirina_nepr, Me.m_shirina_prod, Me.ToolStripSeparator18, Me.m_kf_nagr, Me.ToolStripSeparator19, Me.kprklkf1, Me.ToolStripSeparator20, Me.m_tr_raschet, Me.m_sp})
        Me.spra1.Name = "spra1"
        Me.spra1.Text = "Справка"
        Me.spra.Name = "spra"
        Me.spra.Text = "Помощь"
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.opr.Name = "opr"
        Me.opr.Text = "О программе"
        Me.m_sait.Name = "m_sait"
        Me.m_sait.Text = "Сайт разработчика"
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.m_obnov.Name = "m_obnov"
        Me.m_obnov.Text = "Проверить обновления"
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Text = "Лицензия"
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Text = "Лицензионное соглашение"
        Me.m_info_lic.Name = "m_info_lic"
        Me.m_info_lic.Text = "Информация о лицензии"
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.m_proxy.Name = "m_proxy"
        Me.m_proxy.Text = "Прокси-сервер"
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.m_info_lic, Me.ToolStripSeparator9, Me.m_proxy})
        Me.spra1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.spra, Me.ToolStripSeparator21, Me.opr, Me.m_sait, Me.ToolStripSeparator22, Me.m_obnov, Me.ToolStripSeparator2, Me.ToolStripMenuItem2})
        Me.kl.Name = "kl"
        Me.kl.Text = "Ключ"
        Me.m_kl_ish.Name = "m_kl_ish"
        Me.m_kl_ish.Text = "Исходящий ключ"
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.m_kl_loc.Name = "m_kl_loc"
        Me.m_kl_loc.Text = "Ввести ключ"
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.m_kl_reg.Name = "m_kl_reg"
        Me.m_kl_reg.Text = "Установить ключ из файла"
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.m_kl_dir.Name = "m_kl_dir"
        Me.m_kl_dir.Text = "Папка ключей"
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.kl.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_kl_ish, Me.ToolStripSeparator3, Me.m_kl_loc, Me.ToolStripSeparator4, Me.m_kl_reg, Me.ToolStripSeparator5, Me.m_kl_dir, Me.ToolStripSeparator6})
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.f, Me.m_raschet, Me.m_sdvig, Me.m_yc, Me.m_yn, Me.m_trenie, Me.m_dop, Me.m_seism, Me.m_tr, Me.spra1, Me.kl})
        '
        ' Controls, each in its frame.
        '
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Text = "Ключ"
        Me.Frame8.Location = New System.Drawing.Point(10, 768)
        Me.Frame8.Size = New System.Drawing.Size(380, 56)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Text = "Армирование"
        Me.Frame3.Location = New System.Drawing.Point(600, 28)
        Me.Frame3.Size = New System.Drawing.Size(785, 806)
        Me.Frame11.Name = "Frame11"
        Me.Frame11.Text = "Коэффициенты"
        Me.Frame11.Location = New System.Drawing.Point(600, 28)
        Me.Frame11.Size = New System.Drawing.Size(785, 806)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Text = "Грунтовые слои от подошвы стены"
        Me.Frame2.Location = New System.Drawing.Point(600, 28)
        Me.Frame2.Size = New System.Drawing.Size(785, 806)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Text = "Исходные данные"
        Me.Frame1.Location = New System.Drawing.Point(4, 28)
        Me.Frame1.Size = New System.Drawing.Size(590, 806)
        Me.P1.Name = "P1"
        Me.P1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame3.Controls.Add(Me.P1)
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(8, 23)
        Me.Label1.Size = New System.Drawing.Size(330, 18)
        Me.Label1.Text = "b - толщина стенки, м"
        Me.Frame1.Controls.Add(Me.Label1)
        Me._t1_0.Name = "_t1_0"
        Me._t1_0.Location = New System.Drawing.Point(342, 20)
        Me._t1_0.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_0)
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(8, 49)
        Me.Label2.Size = New System.Drawing.Size(330, 18)
        Me.Label2.Text = "H - высота стенки, м"
        Me.Frame1.Controls.Add(Me.Label2)
        Me._t1_1.Name = "_t1_1"
        Me._t1_1.Location = New System.Drawing.Point(342, 46)
        Me._t1_1.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_1)
        Me._Label3_0.Name = "_Label3_0"
        Me._Label3_0.Location = New System.Drawing.Point(8, 75)
        Me._Label3_0.Size = New System.Drawing.Size(330, 18)
        Me._Label3_0.Text = "h1 / h2 - высота грунта слева / справа, м"
        Me.Frame1.Controls.Add(Me._Label3_0)
        Me._t1_2.Name = "_t1_2"
        Me._t1_2.Location = New System.Drawing.Point(342, 72)
        Me._t1_2.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_2)
        Me._t1_3.Name = "_t1_3"
        Me._t1_3.Location = New System.Drawing.Point(418, 72)
        Me._t1_3.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_3)
        Me.Label4.Name = "Label4"
        Me.Label4.Location = New System.Drawing.Point(8, 101)
        Me.Label4.Size = New System.Drawing.Size(330, 18)
        Me.Label4.Text = "h - толщина плиты, м"
        Me.Frame1.Controls.Add(Me.Label4)
        Me._t1_4.Name = "_t1_4"
        Me._t1_4.Location = New System.Drawing.Point(342, 98)
        Me._t1_4.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_4)
        Me.Label5.Name = "Label5"
        Me.Label5.Location = New System.Drawing.Point(8, 127)
        Me.Label5.Size = New System.Drawing.Size(330, 18)
        Me.Label5.Text = "B / B1 - ширина подошвы / вылет плиты, м"
        Me.Frame1.Controls.Add(Me.Label5)
        Me._t1_8.Name = "_t1_8"
        Me._t1_8.Location = New System.Drawing.Point(342, 124)
        Me._t1_8.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_8)
        Me._t1_7.Name = "_t1_7"
        Me._t1_7.Location = New System.Drawing.Point(418, 124)
        Me._t1_7.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_7)
        Me.Label8.Name = "Label8"
        Me.Label8.Location = New System.Drawing.Point(8, 153)
        Me.Label8.Size = New System.Drawing.Size(330, 18)
        Me.Label8.Text = "q1, т/м2 / длительная часть (0..1)"
        Me.Frame1.Controls.Add(Me.Label8)
        Me._t1_5.Name = "_t1_5"
        Me._t1_5.Location = New System.Drawing.Point(342, 150)
        Me._t1_5.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_5)
        Me._t1_23.Name = "_t1_23"
        Me._t1_23.Location = New System.Drawing.Point(418, 150)
        Me._t1_23.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_23)
        Me.Label9.Name = "Label9"
        Me.Label9.Location = New System.Drawing.Point(8, 179)
        Me.Label9.Size = New System.Drawing.Size(330, 18)
        Me.Label9.Text = "Нагрузка Q2"
        Me.Frame1.Controls.Add(Me.Label9)
        Me.Combo3.Name = "Combo3"
        Me.Combo3.Location = New System.Drawing.Point(342, 176)
        Me.Combo3.Size = New System.Drawing.Size(240, 20)
        Me.Frame1.Controls.Add(Me.Combo3)
        Me.Label10.Name = "Label10"
        Me.Label10.Location = New System.Drawing.Point(8, 205)
        Me.Label10.Size = New System.Drawing.Size(330, 18)
        Me.Label10.Text = "Q2 / длительная часть (0..1)"
        Me.Frame1.Controls.Add(Me.Label10)
        Me._t1_6.Name = "_t1_6"
        Me._t1_6.Location = New System.Drawing.Point(342, 202)
        Me._t1_6.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_6)
        Me._t1_24.Name = "_t1_24"
        Me._t1_24.Location = New System.Drawing.Point(418, 202)
        Me._t1_24.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_24)
        Me.Label11.Name = "Label11"
        Me.Label11.Location = New System.Drawing.Point(8, 231)
        Me.Label11.Size = New System.Drawing.Size(330, 18)
        Me.Label11.Text = "a / b0 - расстояние до Q2 / ширина полосы, м"
        Me.Frame1.Controls.Add(Me.Label11)
        Me.Text20.Name = "Text20"
        Me.Text20.Location = New System.Drawing.Point(342, 228)
        Me.Text20.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me.Text20)
        Me.Text21.Name = "Text21"
        Me.Text21.Location = New System.Drawing.Point(418, 228)
        Me.Text21.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me.Text21)
        Me.Label12.Name = "Label12"
        Me.Label12.Location = New System.Drawing.Point(8, 257)
        Me.Label12.Size = New System.Drawing.Size(330, 18)
        Me.Label12.Text = "γII' / γI' - удельный вес засыпки, т/м3"
        Me.Frame1.Controls.Add(Me.Label12)
        Me._t1_9.Name = "_t1_9"
        Me._t1_9.Location = New System.Drawing.Point(342, 254)
        Me._t1_9.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_9)
        Me._t1_25.Name = "_t1_25"
        Me._t1_25.Location = New System.Drawing.Point(418, 254)
        Me._t1_25.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_25)
        Me.Label13.Name = "Label13"
        Me.Label13.Location = New System.Drawing.Point(8, 283)
        Me.Label13.Size = New System.Drawing.Size(330, 18)
        Me.Label13.Text = "φII' / φI' - угол внутреннего трения, град"
        Me.Frame1.Controls.Add(Me.Label13)
        Me._t1_26.Name = "_t1_26"
        Me._t1_26.Location = New System.Drawing.Point(342, 280)
        Me._t1_26.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_26)
        Me._t1_11.Name = "_t1_11"
        Me._t1_11.Location = New System.Drawing.Point(418, 280)
        Me._t1_11.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_11)
        Me.Label14.Name = "Label14"
        Me.Label14.Location = New System.Drawing.Point(8, 309)
        Me.Label14.Size = New System.Drawing.Size(330, 18)
        Me.Label14.Text = "cII' / cI' - удельное сцепление, т/м2"
        Me.Frame1.Controls.Add(Me.Label14)
        Me._t1_27.Name = "_t1_27"
        Me._t1_27.Location = New System.Drawing.Point(342, 306)
        Me._t1_27.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_27)
        Me._t1_28.Name = "_t1_28"
        Me._t1_28.Location = New System.Drawing.Point(418, 306)
        Me._t1_28.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_28)
        Me.Label15.Name = "Label15"
        Me.Label15.Location = New System.Drawing.Point(8, 335)
        Me.Label15.Size = New System.Drawing.Size(330, 18)
        Me.Label15.Text = "Число слоев грунта под подошвой"
        Me.Frame1.Controls.Add(Me.Label15)
        Me._t1_10.Name = "_t1_10"
        Me._t1_10.Location = New System.Drawing.Point(342, 332)
        Me._t1_10.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_10)
        Me.Command9.Name = "Command9"
        Me.Command9.Location = New System.Drawing.Point(494, 330)
        Me.Command9.Size = New System.Drawing.Size(88, 24)
        Me.Command9.Text = "Слои / отчет"
        Me.Frame1.Controls.Add(Me.Command9)
        Me._Label6_1.Name = "_Label6_1"
        Me._Label6_1.Location = New System.Drawing.Point(8, 361)
        Me._Label6_1.Size = New System.Drawing.Size(330, 18)
        Me._Label6_1.Text = "f - коэффициент трения подошвы по грунту"
        Me.Frame1.Controls.Add(Me._Label6_1)
        Me._t1_12.Name = "_t1_12"
        Me._t1_12.Location = New System.Drawing.Point(342, 358)
        Me._t1_12.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_12)
        Me.Check3.Name = "Check3"
        Me.Check3.Location = New System.Drawing.Point(8, 384)
        Me.Check3.Size = New System.Drawing.Size(300, 20)
        Me.Check3.Text = "Наклонная поверхность засыпки"
        Me.Frame1.Controls.Add(Me.Check3)
        Me.Label35.Name = "Label35"
        Me.Label35.Location = New System.Drawing.Point(8, 413)
        Me.Label35.Size = New System.Drawing.Size(330, 18)
        Me.Label35.Text = "ρ - угол наклона засыпки, град"
        Me.Frame1.Controls.Add(Me.Label35)
        Me._t1_29.Name = "_t1_29"
        Me._t1_29.Location = New System.Drawing.Point(342, 410)
        Me._t1_29.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_29)
        Me.Check2.Name = "Check2"
        Me.Check2.Location = New System.Drawing.Point(8, 436)
        Me.Check2.Size = New System.Drawing.Size(300, 20)
        Me.Check2.Text = "Зуб с наклонной подошвой (угол α)"
        Me.Frame1.Controls.Add(Me.Check2)
        Me.Label16.Name = "Label16"
        Me.Label16.Location = New System.Drawing.Point(8, 465)
        Me.Label16.Size = New System.Drawing.Size(330, 18)
        Me.Label16.Text = "bz1 / hz - смещение / высота зуба, м"
        Me.Frame1.Controls.Add(Me.Label16)
        Me._t1_17.Name = "_t1_17"
        Me._t1_17.Location = New System.Drawing.Point(342, 462)
        Me._t1_17.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_17)
        Me._t1_19.Name = "_t1_19"
        Me._t1_19.Location = New System.Drawing.Point(418, 462)
        Me._t1_19.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_19)
        Me.Label17.Name = "Label17"
        Me.Label17.Location = New System.Drawing.Point(8, 491)
        Me.Label17.Size = New System.Drawing.Size(330, 18)
        Me.Label17.Text = "Толщина зуба, м / α - угол, град"
        Me.Frame1.Controls.Add(Me.Label17)
        Me._t1_18.Name = "_t1_18"
        Me._t1_18.Location = New System.Drawing.Point(342, 488)
        Me._t1_18.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_18)
        Me._t1_20.Name = "_t1_20"
        Me._t1_20.Location = New System.Drawing.Point(418, 488)
        Me._t1_20.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._t1_20)
        Me.Label19.Name = "Label19"
        Me.Label19.Location = New System.Drawing.Point(8, 517)
        Me.Label19.Size = New System.Drawing.Size(330, 18)
        Me.Label19.Text = "Pв - вертикальная сила на стенку, т"
        Me.Frame1.Controls.Add(Me.Label19)
        Me._Text2_0.Name = "_Text2_0"
        Me._Text2_0.Location = New System.Drawing.Point(342, 514)
        Me._Text2_0.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me._Text2_0)
        Me.Label20.Name = "Label20"
        Me.Label20.Location = New System.Drawing.Point(8, 543)
        Me.Label20.Size = New System.Drawing.Size(330, 18)
        Me.Label20.Text = "Мл / Мп - моменты, тм"
        Me.Frame1.Controls.Add(Me.Label20)
        Me.Text3.Name = "Text3"
        Me.Text3.Location = New System.Drawing.Point(342, 540)
        Me.Text3.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me.Text3)
        Me.Text4.Name = "Text4"
        Me.Text4.Location = New System.Drawing.Point(418, 540)
        Me.Text4.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me.Text4)
        Me.Label21.Name = "Label21"
        Me.Label21.Location = New System.Drawing.Point(8, 569)
        Me.Label21.Size = New System.Drawing.Size(330, 18)
        Me.Label21.Text = "Qл / Qп - горизонтальные силы, т"
        Me.Frame1.Controls.Add(Me.Label21)
        Me.Text5.Name = "Text5"
        Me.Text5.Location = New System.Drawing.Point(342, 566)
        Me.Text5.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me.Text5)
        Me.Text6.Name = "Text6"
        Me.Text6.Location = New System.Drawing.Point(418, 566)
        Me.Text6.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me.Text6)
        Me.Label22.Name = "Label22"
        Me.Label22.Location = New System.Drawing.Point(8, 595)
        Me.Label22.Size = New System.Drawing.Size(330, 18)
        Me.Label22.Text = "Hw - уровень грунтовых вод, м"
        Me.Frame1.Controls.Add(Me.Label22)
        Me.tb1.Name = "tb1"
        Me.tb1.Location = New System.Drawing.Point(342, 592)
        Me.tb1.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me.tb1)
        Me.Command11.Name = "Command11"
        Me.Command11.Location = New System.Drawing.Point(494, 590)
        Me.Command11.Size = New System.Drawing.Size(88, 24)
        Me.Command11.Text = "УГВ ?"
        Me.Frame1.Controls.Add(Me.Command11)
        Me.Label34.Name = "Label34"
        Me.Label34.Location = New System.Drawing.Point(8, 621)
        Me.Label34.Size = New System.Drawing.Size(330, 18)
        Me.Label34.Text = "γsbI' / γsbII' - удельный вес ниже УГВ, т/м3"
        Me.Frame1.Controls.Add(Me.Label34)
        Me.tb2.Name = "tb2"
        Me.tb2.Location = New System.Drawing.Point(342, 618)
        Me.tb2.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me.tb2)
        Me.tb3.Name = "tb3"
        Me.tb3.Location = New System.Drawing.Point(418, 618)
        Me.tb3.Size = New System.Drawing.Size(70, 20)
        Me.Frame1.Controls.Add(Me.tb3)
        Me.Command3.Name = "Command3"
        Me.Command3.Location = New System.Drawing.Point(8, 650)
        Me.Command3.Size = New System.Drawing.Size(110, 28)
        Me.Command3.Text = "Расчет"
        Me.Frame1.Controls.Add(Me.Command3)
        Me.Command1.Name = "Command1"
        Me.Command1.Location = New System.Drawing.Point(124, 650)
        Me.Command1.Size = New System.Drawing.Size(110, 28)
        Me.Command1.Text = "Отчет"
        Me.Frame1.Controls.Add(Me.Command1)
        Me.Command2.Name = "Command2"
        Me.Command2.Location = New System.Drawing.Point(240, 650)
        Me.Command2.Size = New System.Drawing.Size(110, 28)
        Me.Command2.Text = "Армирование"
        Me.Frame1.Controls.Add(Me.Command2)
        Me.Command4.Name = "Command4"
        Me.Command4.Location = New System.Drawing.Point(356, 650)
        Me.Command4.Size = New System.Drawing.Size(110, 28)
        Me.Command4.Text = "Коэффициенты"
        Me.Frame1.Controls.Add(Me.Command4)
        Me.Image1.Name = "Image1"
        Me.Image1.Location = New System.Drawing.Point(8, 686)
        Me.Image1.Size = New System.Drawing.Size(300, 110)
        Me.Frame1.Controls.Add(Me.Image1)
        Me._t1_13.Name = "_t1_13"
        Me._t1_13.Location = New System.Drawing.Point(470, 688)
        Me._t1_13.Size = New System.Drawing.Size(50, 20)
        Me.Frame1.Controls.Add(Me._t1_13)
        Me._t1_14.Name = "_t1_14"
        Me._t1_14.Location = New System.Drawing.Point(525, 688)
        Me._t1_14.Size = New System.Drawing.Size(50, 20)
        Me.Frame1.Controls.Add(Me._t1_14)
        Me._t1_15.Name = "_t1_15"
        Me._t1_15.Location = New System.Drawing.Point(470, 714)
        Me._t1_15.Size = New System.Drawing.Size(50, 20)
        Me.Frame1.Controls.Add(Me._t1_15)
        Me._t1_16.Name = "_t1_16"
        Me._t1_16.Location = New System.Drawing.Point(525, 714)
        Me._t1_16.Size = New System.Drawing.Size(50, 20)
        Me.Frame1.Controls.Add(Me._t1_16)
        Me.Label43.Name = "Label43"
        Me.Label43.Location = New System.Drawing.Point(320, 691)
        Me.Label43.Size = New System.Drawing.Size(145, 18)
        Me.Label43.Text = "bmax / hmax, м"
        Me.Frame1.Controls.Add(Me.Label43)
        Me._Label3_3.Name = "_Label3_3"
        Me._Label3_3.Location = New System.Drawing.Point(320, 686)
        Me._Label3_3.Size = New System.Drawing.Size(60, 18)
        Me._Label3_3.Visible = False
        Me.Frame1.Controls.Add(Me._Label3_3)
        Me.Label42.Name = "Label42"
        Me.Label42.Location = New System.Drawing.Point(320, 717)
        Me.Label42.Size = New System.Drawing.Size(145, 18)
        Me.Label42.Text = "B1max / Bmax, м"
        Me.Frame1.Controls.Add(Me.Label42)
        Me.Label28.Name = "Label28"
        Me.Label28.Location = New System.Drawing.Point(320, 686)
        Me.Label28.Size = New System.Drawing.Size(60, 18)
        Me.Label28.Visible = False
        Me.Frame1.Controls.Add(Me.Label28)
        Me.Command5.Name = "Command5"
        Me.Command5.Location = New System.Drawing.Point(472, 650)
        Me.Command5.Size = New System.Drawing.Size(110, 28)
        Me.Command5.Text = "Подбор"
        Me.Frame1.Controls.Add(Me.Command5)
        Me.Command6.Name = "Command6"
        Me.Command6.Location = New System.Drawing.Point(320, 686)
        Me.Command6.Size = New System.Drawing.Size(60, 24)
        Me.Command6.Visible = False
        Me.Frame1.Controls.Add(Me.Command6)
        Me.File1.Name = "File1"
        Me.File1.Location = New System.Drawing.Point(320, 686)
        Me.File1.Size = New System.Drawing.Size(60, 40)
        Me.File1.Visible = False
        Me.Frame1.Controls.Add(Me.File1)
        Me.Dir1.Name = "Dir1"
        Me.Dir1.Location = New System.Drawing.Point(320, 686)
        Me.Dir1.Size = New System.Drawing.Size(60, 40)
        Me.Dir1.Visible = False
        Me.Frame1.Controls.Add(Me.Dir1)
        Me.ms1.Name = "ms1"
        Me.ms1.Location = New System.Drawing.Point(8, 20)
        Me.ms1.Size = New System.Drawing.Size(560, 200)
        Me.Frame2.Controls.Add(Me.ms1)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Location = New System.Drawing.Point(575, 16)
        Me.Frame4.Size = New System.Drawing.Size(200, 92)
        Me.Frame4.Text = "Напряжение от веса грунта"
        Me.Frame2.Controls.Add(Me.Frame4)
        Me.Label29.Name = "Label29"
        Me.Label29.Location = New System.Drawing.Point(8, 18)
        Me.Label29.Size = New System.Drawing.Size(185, 34)
        Me.Label29.Text = "σzg на уровне подошвы"
        Me.Frame4.Controls.Add(Me.Label29)
        Me._t1_21.Name = "_t1_21"
        Me._t1_21.Location = New System.Drawing.Point(8, 58)
        Me._t1_21.Size = New System.Drawing.Size(70, 20)
        Me.Frame4.Controls.Add(Me._t1_21)
        Me.Label30.Name = "Label30"
        Me.Label30.Location = New System.Drawing.Point(84, 61)
        Me.Label30.Size = New System.Drawing.Size(60, 18)
        Me.Label30.Text = "т/м2"
        Me.Frame4.Controls.Add(Me.Label30)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Location = New System.Drawing.Point(575, 112)
        Me.Frame6.Size = New System.Drawing.Size(200, 54)
        Me.Frame2.Controls.Add(Me.Frame6)
        Me.Command14.Name = "Command14"
        Me.Command14.Location = New System.Drawing.Point(8, 18)
        Me.Command14.Size = New System.Drawing.Size(100, 28)
        Me.Command14.Text = "Схема"
        Me.Frame6.Controls.Add(Me.Command14)
        Me.Command10.Name = "Command10"
        Me.Command10.Location = New System.Drawing.Point(112, 18)
        Me.Command10.Size = New System.Drawing.Size(80, 28)
        Me.Command10.Visible = False
        Me.Frame6.Controls.Add(Me.Command10)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Location = New System.Drawing.Point(575, 170)
        Me.Frame5.Size = New System.Drawing.Size(200, 54)
        Me.Frame5.Text = "Длина стены l, м"
        Me.Frame2.Controls.Add(Me.Frame5)
        Me._t1_22.Name = "_t1_22"
        Me._t1_22.Location = New System.Drawing.Point(8, 22)
        Me._t1_22.Size = New System.Drawing.Size(70, 20)
        Me.Frame5.Controls.Add(Me._t1_22)
        Me.Command12.Name = "Command12"
        Me.Command12.Location = New System.Drawing.Point(90, 20)
        Me.Command12.Size = New System.Drawing.Size(50, 24)
        Me.Command12.Visible = False
        Me.Frame5.Controls.Add(Me.Command12)
        Me.Command13.Name = "Command13"
        Me.Command13.Location = New System.Drawing.Point(144, 20)
        Me.Command13.Size = New System.Drawing.Size(50, 24)
        Me.Command13.Visible = False
        Me.Frame5.Controls.Add(Me.Command13)
        Me.Check1.Name = "Check1"
        Me.Check1.Location = New System.Drawing.Point(8, 228)
        Me.Check1.Size = New System.Drawing.Size(300, 22)
        Me.Check1.Text = "Подробный отчет"
        Me.Frame2.Controls.Add(Me.Check1)
        Me.Label7.Name = "Label7"
        Me.Label7.Location = New System.Drawing.Point(320, 231)
        Me.Label7.Size = New System.Drawing.Size(100, 18)
        Me.Label7.Visible = False
        Me.Frame2.Controls.Add(Me.Label7)
        Me.t2.Name = "t2"
        Me.t2.Location = New System.Drawing.Point(8, 254)
        Me.t2.Size = New System.Drawing.Size(769, 544)
        Me.Frame2.Controls.Add(Me.t2)
        Me.txtKey.Name = "txtKey"
        Me.txtKey.Location = New System.Drawing.Point(430, 228)
        Me.txtKey.Size = New System.Drawing.Size(40, 20)
        Me.txtKey.Visible = False
        Me.Frame2.Controls.Add(Me.txtKey)
        Me.txtSubkey.Name = "txtSubkey"
        Me.txtSubkey.Location = New System.Drawing.Point(430, 228)
        Me.txtSubkey.Size = New System.Drawing.Size(40, 20)
        Me.txtSubkey.Visible = False
        Me.Frame2.Controls.Add(Me.txtSubkey)
        Me.Text18.Name = "Text18"
        Me.Text18.Location = New System.Drawing.Point(430, 228)
        Me.Text18.Size = New System.Drawing.Size(40, 20)
        Me.Text18.Visible = False
        Me.Frame2.Controls.Add(Me.Text18)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Location = New System.Drawing.Point(430, 228)
        Me.lblValue.Size = New System.Drawing.Size(40, 18)
        Me.lblValue.Visible = False
        Me.Frame2.Controls.Add(Me.lblValue)
        Me.Frame13.Name = "Frame13"
        Me.Frame13.Location = New System.Drawing.Point(8, 20)
        Me.Frame13.Size = New System.Drawing.Size(380, 170)
        Me.Frame13.Text = "Длительные части нагрузок (0..1)"
        Me.Frame11.Controls.Add(Me.Frame13)
        Me.Label40.Name = "Label40"
        Me.Label40.Location = New System.Drawing.Point(8, 25)
        Me.Label40.Size = New System.Drawing.Size(200, 18)
        Me.Label40.Text = "Pв"
        Me.Frame13.Controls.Add(Me.Label40)
        Me._Text2_6.Name = "_Text2_6"
        Me._Text2_6.Location = New System.Drawing.Point(220, 22)
        Me._Text2_6.Size = New System.Drawing.Size(80, 20)
        Me.Frame13.Controls.Add(Me._Text2_6)
        Me.Label39.Name = "Label39"
        Me.Label39.Location = New System.Drawing.Point(8, 53)
        Me.Label39.Size = New System.Drawing.Size(200, 18)
        Me.Label39.Text = "Мл"
        Me.Frame13.Controls.Add(Me.Label39)
        Me._Text2_9.Name = "_Text2_9"
        Me._Text2_9.Location = New System.Drawing.Point(220, 50)
        Me._Text2_9.Size = New System.Drawing.Size(80, 20)
        Me.Frame13.Controls.Add(Me._Text2_9)
        Me.Label38.Name = "Label38"
        Me.Label38.Location = New System.Drawing.Point(8, 81)
        Me.Label38.Size = New System.Drawing.Size(200, 18)
        Me.Label38.Text = "Мп"
        Me.Frame13.Controls.Add(Me.Label38)
        Me._Text2_7.Name = "_Text2_7"
        Me._Text2_7.Location = New System.Drawing.Point(220, 78)
        Me._Text2_7.Size = New System.Drawing.Size(80, 20)
        Me.Frame13.Controls.Add(Me._Text2_7)
        Me.Label37.Name = "Label37"
        Me.Label37.Location = New System.Drawing.Point(8, 109)
        Me.Label37.Size = New System.Drawing.Size(200, 18)
        Me.Label37.Text = "Qл"
        Me.Frame13.Controls.Add(Me.Label37)
        Me._Text2_10.Name = "_Text2_10"
        Me._Text2_10.Location = New System.Drawing.Point(220, 106)
        Me._Text2_10.Size = New System.Drawing.Size(80, 20)
        Me.Frame13.Controls.Add(Me._Text2_10)
        Me.Label36.Name = "Label36"
        Me.Label36.Location = New System.Drawing.Point(8, 137)
        Me.Label36.Size = New System.Drawing.Size(200, 18)
        Me.Label36.Text = "Qп"
        Me.Frame13.Controls.Add(Me.Label36)
        Me._Text2_8.Name = "_Text2_8"
        Me._Text2_8.Location = New System.Drawing.Point(220, 134)
        Me._Text2_8.Size = New System.Drawing.Size(80, 20)
        Me.Frame13.Controls.Add(Me._Text2_8)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.Location = New System.Drawing.Point(395, 20)
        Me.Frame10.Size = New System.Drawing.Size(380, 290)
        Me.Frame10.Text = "Коэффициенты использования"
        Me.Frame11.Controls.Add(Me.Frame10)
        Me._Text22_0.Name = "_Text22_0"
        Me._Text22_0.Location = New System.Drawing.Point(8, 22)
        Me._Text22_0.Size = New System.Drawing.Size(200, 20)
        Me._Text22_0.ReadOnly = True
        Me.Frame10.Controls.Add(Me._Text22_0)
        Me._Text22_1.Name = "_Text22_1"
        Me._Text22_1.Location = New System.Drawing.Point(8, 50)
        Me._Text22_1.Size = New System.Drawing.Size(200, 20)
        Me._Text22_1.ReadOnly = True
        Me.Frame10.Controls.Add(Me._Text22_1)
        Me._Text22_2.Name = "_Text22_2"
        Me._Text22_2.Location = New System.Drawing.Point(8, 78)
        Me._Text22_2.Size = New System.Drawing.Size(200, 20)
        Me._Text22_2.ReadOnly = True
        Me.Frame10.Controls.Add(Me._Text22_2)
        Me._Text22_3.Name = "_Text22_3"
        Me._Text22_3.Location = New System.Drawing.Point(8, 106)
        Me._Text22_3.Size = New System.Drawing.Size(200, 20)
        Me._Text22_3.ReadOnly = True
        Me.Frame10.Controls.Add(Me._Text22_3)
        Me._Text22_4.Name = "_Text22_4"
        Me._Text22_4.Location = New System.Drawing.Point(8, 134)
        Me._Text22_4.Size = New System.Drawing.Size(200, 20)
        Me._Text22_4.ReadOnly = True
        Me.Frame10.Controls.Add(Me._Text22_4)
        Me._Text22_5.Name = "_Text22_5"
        Me._Text22_5.Location = New System.Drawing.Point(8, 162)
        Me._Text22_5.Size = New System.Drawing.Size(200, 20)
        Me._Text22_5.ReadOnly = True
        Me.Frame10.Controls.Add(Me._Text22_5)
        Me._Text22_6.Name = "_Text22_6"
        Me._Text22_6.Location = New System.Drawing.Point(8, 190)
        Me._Text22_6.Size = New System.Drawing.Size(200, 20)
        Me._Text22_6.ReadOnly = True
        Me.Frame10.Controls.Add(Me._Text22_6)
        Me._Text22_7.Name = "_Text22_7"
        Me._Text22_7.Location = New System.Drawing.Point(8, 218)
        Me._Text22_7.Size = New System.Drawing.Size(200, 20)
        Me._Text22_7.ReadOnly = True
        Me.Frame10.Controls.Add(Me._Text22_7)
        Me._Text22_8.Name = "_Text22_8"
        Me._Text22_8.Location = New System.Drawing.Point(8, 246)
        Me._Text22_8.Size = New System.Drawing.Size(200, 20)
        Me._Text22_8.ReadOnly = True
        Me.Frame10.Controls.Add(Me._Text22_8)
        Me._Text1_0.Name = "_Text1_0"
        Me._Text1_0.Location = New System.Drawing.Point(220, 22)
        Me._Text1_0.Size = New System.Drawing.Size(100, 20)
        Me._Text1_0.Visible = False
        Me.Frame10.Controls.Add(Me._Text1_0)
        Me.Frame12.Name = "Frame12"
        Me.Frame12.Location = New System.Drawing.Point(8, 200)
        Me.Frame12.Size = New System.Drawing.Size(380, 150)
        Me.Frame12.Visible = False
        Me.Frame11.Controls.Add(Me.Frame12)
        Me.Image5.Name = "Image5"
        Me.Image5.Location = New System.Drawing.Point(8, 20)
        Me.Image5.Size = New System.Drawing.Size(100, 100)
        Me.Frame12.Controls.Add(Me.Image5)
        Me.Label41.Name = "Label41"
        Me.Label41.Location = New System.Drawing.Point(120, 20)
        Me.Label41.Size = New System.Drawing.Size(100, 18)
        Me.Frame12.Controls.Add(Me.Label41)
        Me.Image2.Name = "Image2"
        Me.Image2.Location = New System.Drawing.Point(240, 20)
        Me.Image2.Size = New System.Drawing.Size(100, 100)
        Me.Frame12.Controls.Add(Me.Image2)
        Me.Label23.Name = "Label23"
        Me.Label23.Location = New System.Drawing.Point(8, 13)
        Me.Label23.Size = New System.Drawing.Size(188, 18)
        Me.Label23.Text = "Бетон"
        Me.P1.Controls.Add(Me.Label23)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.Location = New System.Drawing.Point(200, 10)
        Me.Combo1.Size = New System.Drawing.Size(180, 20)
        Me.P1.Controls.Add(Me.Combo1)
        Me.Label24.Name = "Label24"
        Me.Label24.Location = New System.Drawing.Point(8, 39)
        Me.Label24.Size = New System.Drawing.Size(188, 18)
        Me.Label24.Text = "Rb, т/м2"
        Me.P1.Controls.Add(Me.Label24)
        Me._Text2_24.Name = "_Text2_24"
        Me._Text2_24.Location = New System.Drawing.Point(200, 36)
        Me._Text2_24.Size = New System.Drawing.Size(90, 20)
        Me.P1.Controls.Add(Me._Text2_24)
        Me.Label25.Name = "Label25"
        Me.Label25.Location = New System.Drawing.Point(8, 65)
        Me.Label25.Size = New System.Drawing.Size(188, 18)
        Me.Label25.Text = "Rbt, т/м2"
        Me.P1.Controls.Add(Me.Label25)
        Me._Text2_25.Name = "_Text2_25"
        Me._Text2_25.Location = New System.Drawing.Point(200, 62)
        Me._Text2_25.Size = New System.Drawing.Size(90, 20)
        Me.P1.Controls.Add(Me._Text2_25)
        Me.Label26.Name = "Label26"
        Me.Label26.Location = New System.Drawing.Point(8, 91)
        Me.Label26.Size = New System.Drawing.Size(188, 18)
        Me.Label26.Text = "Rs, кгс/см2"
        Me.P1.Controls.Add(Me.Label26)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.Location = New System.Drawing.Point(200, 88)
        Me.Combo2.Size = New System.Drawing.Size(180, 20)
        Me.P1.Controls.Add(Me.Combo2)
        Me.Label27.Name = "Label27"
        Me.Label27.Location = New System.Drawing.Point(8, 117)
        Me.Label27.Size = New System.Drawing.Size(188, 18)
        Me.Label27.Text = "a - защитный слой, см"
        Me.P1.Controls.Add(Me.Label27)
        Me._Text1_20.Name = "_Text1_20"
        Me._Text1_20.Location = New System.Drawing.Point(200, 114)
        Me._Text1_20.Size = New System.Drawing.Size(90, 20)
        Me.P1.Controls.Add(Me._Text1_20)
        Me.Label18.Name = "Label18"
        Me.Label18.Location = New System.Drawing.Point(8, 143)
        Me.Label18.Size = New System.Drawing.Size(380, 18)
        Me.Label18.Text = "Трещиностойкость не проверяется"
        Me.P1.Controls.Add(Me.Label18)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.Location = New System.Drawing.Point(8, 140)
        Me.Frame9.Size = New System.Drawing.Size(380, 50)
        Me.Frame9.Visible = False
        Me.P1.Controls.Add(Me.Frame9)
        Me._Label6_2.Name = "_Label6_2"
        Me._Label6_2.Location = New System.Drawing.Point(8, 21)
        Me._Label6_2.Size = New System.Drawing.Size(180, 18)
        Me._Label6_2.Text = "Rs,ser, кгс/см2"
        Me.Frame9.Controls.Add(Me._Label6_2)
        Me.Combo6.Name = "Combo6"
        Me.Combo6.Location = New System.Drawing.Point(192, 18)
        Me.Combo6.Size = New System.Drawing.Size(180, 20)
        Me.Frame9.Controls.Add(Me.Combo6)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Location = New System.Drawing.Point(8, 194)
        Me.Frame7.Size = New System.Drawing.Size(380, 100)
        Me.Frame7.Visible = False
        Me.P1.Controls.Add(Me.Frame7)
        Me.Label31.Name = "Label31"
        Me.Label31.Location = New System.Drawing.Point(8, 19)
        Me.Label31.Size = New System.Drawing.Size(180, 18)
        Me.Label31.Text = "Rb,ser, т/м2"
        Me.Frame7.Controls.Add(Me.Label31)
        Me._Text2_3.Name = "_Text2_3"
        Me._Text2_3.Location = New System.Drawing.Point(192, 16)
        Me._Text2_3.Size = New System.Drawing.Size(90, 20)
        Me.Frame7.Controls.Add(Me._Text2_3)
        Me.Label32.Name = "Label32"
        Me.Label32.Location = New System.Drawing.Point(8, 45)
        Me.Label32.Size = New System.Drawing.Size(180, 18)
        Me.Label32.Text = "Rbt,ser, т/м2"
        Me.Frame7.Controls.Add(Me.Label32)
        Me._Text2_4.Name = "_Text2_4"
        Me._Text2_4.Location = New System.Drawing.Point(192, 42)
        Me._Text2_4.Size = New System.Drawing.Size(90, 20)
        Me.Frame7.Controls.Add(Me._Text2_4)
        Me.Label33.Name = "Label33"
        Me.Label33.Location = New System.Drawing.Point(8, 71)
        Me.Label33.Size = New System.Drawing.Size(180, 18)
        Me.Label33.Text = "Eb, т/м2"
        Me.Frame7.Controls.Add(Me.Label33)
        Me._Text2_5.Name = "_Text2_5"
        Me._Text2_5.Location = New System.Drawing.Point(192, 68)
        Me._Text2_5.Size = New System.Drawing.Size(90, 20)
        Me.Frame7.Controls.Add(Me._Text2_5)
        Me.Op1.Name = "Op1"
        Me.Op1.Location = New System.Drawing.Point(8, 300)
        Me.Op1.Size = New System.Drawing.Size(80, 20)
        Me.Op1.Text = "1"
        Me.P1.Controls.Add(Me.Op1)
        Me.Op2.Name = "Op2"
        Me.Op2.Location = New System.Drawing.Point(96, 300)
        Me.Op2.Size = New System.Drawing.Size(80, 20)
        Me.Op2.Text = "2"
        Me.P1.Controls.Add(Me.Op2)
        Me.Combo4.Name = "Combo4"
        Me.Combo4.Location = New System.Drawing.Point(8, 326)
        Me.Combo4.Size = New System.Drawing.Size(60, 20)
        Me.P1.Controls.Add(Me.Combo4)
        Me.Combo5.Name = "Combo5"
        Me.Combo5.Location = New System.Drawing.Point(72, 326)
        Me.Combo5.Size = New System.Drawing.Size(60, 20)
        Me.P1.Controls.Add(Me.Combo5)
        Me.Combo7.Name = "Combo7"
        Me.Combo7.Location = New System.Drawing.Point(136, 326)
        Me.Combo7.Size = New System.Drawing.Size(60, 20)
        Me.P1.Controls.Add(Me.Combo7)
        Me.Combo8.Name = "Combo8"
        Me.Combo8.Location = New System.Drawing.Point(200, 326)
        Me.Combo8.Size = New System.Drawing.Size(60, 20)
        Me.P1.Controls.Add(Me.Combo8)
        Me.Combo9.Name = "Combo9"
        Me.Combo9.Location = New System.Drawing.Point(264, 326)
        Me.Combo9.Size = New System.Drawing.Size(60, 20)
        Me.P1.Controls.Add(Me.Combo9)
        Me.Combo10.Name = "Combo10"
        Me.Combo10.Location = New System.Drawing.Point(328, 326)
        Me.Combo10.Size = New System.Drawing.Size(60, 20)
        Me.P1.Controls.Add(Me.Combo10)
        Me._Label6_3.Name = "_Label6_3"
        Me._Label6_3.Location = New System.Drawing.Point(400, 13)
        Me._Label6_3.Size = New System.Drawing.Size(30, 18)
        Me._Label6_3.Text = "S1"
        Me.P1.Controls.Add(Me._Label6_3)
        Me.Text10.Name = "Text10"
        Me.Text10.Location = New System.Drawing.Point(432, 10)
        Me.Text10.Size = New System.Drawing.Size(230, 20)
        Me.P1.Controls.Add(Me.Text10)
        Me.Text9.Name = "Text9"
        Me.Text9.Location = New System.Drawing.Point(666, 10)
        Me.Text9.Size = New System.Drawing.Size(100, 20)
        Me.P1.Controls.Add(Me.Text9)
        Me._Label6_4.Name = "_Label6_4"
        Me._Label6_4.Location = New System.Drawing.Point(400, 39)
        Me._Label6_4.Size = New System.Drawing.Size(30, 18)
        Me._Label6_4.Text = "S2"
        Me.P1.Controls.Add(Me._Label6_4)
        Me.Text11.Name = "Text11"
        Me.Text11.Location = New System.Drawing.Point(432, 36)
        Me.Text11.Size = New System.Drawing.Size(230, 20)
        Me.P1.Controls.Add(Me.Text11)
        Me.Text16.Name = "Text16"
        Me.Text16.Location = New System.Drawing.Point(666, 36)
        Me.Text16.Size = New System.Drawing.Size(100, 20)
        Me.P1.Controls.Add(Me.Text16)
        Me._Label6_5.Name = "_Label6_5"
        Me._Label6_5.Location = New System.Drawing.Point(400, 65)
        Me._Label6_5.Size = New System.Drawing.Size(30, 18)
        Me._Label6_5.Text = "S3"
        Me.P1.Controls.Add(Me._Label6_5)
        Me.Text7.Name = "Text7"
        Me.Text7.Location = New System.Drawing.Point(432, 62)
        Me.Text7.Size = New System.Drawing.Size(230, 20)
        Me.P1.Controls.Add(Me.Text7)
        Me._Text8_1.Name = "_Text8_1"
        Me._Text8_1.Location = New System.Drawing.Point(666, 62)
        Me._Text8_1.Size = New System.Drawing.Size(100, 20)
        Me.P1.Controls.Add(Me._Text8_1)
        Me._Label6_6.Name = "_Label6_6"
        Me._Label6_6.Location = New System.Drawing.Point(400, 91)
        Me._Label6_6.Size = New System.Drawing.Size(30, 18)
        Me._Label6_6.Text = "S4"
        Me.P1.Controls.Add(Me._Label6_6)
        Me.Text12.Name = "Text12"
        Me.Text12.Location = New System.Drawing.Point(432, 88)
        Me.Text12.Size = New System.Drawing.Size(230, 20)
        Me.P1.Controls.Add(Me.Text12)
        Me.Text17.Name = "Text17"
        Me.Text17.Location = New System.Drawing.Point(666, 88)
        Me.Text17.Size = New System.Drawing.Size(100, 20)
        Me.P1.Controls.Add(Me.Text17)
        Me._Label6_7.Name = "_Label6_7"
        Me._Label6_7.Location = New System.Drawing.Point(400, 117)
        Me._Label6_7.Size = New System.Drawing.Size(30, 18)
        Me._Label6_7.Text = "S5"
        Me.P1.Controls.Add(Me._Label6_7)
        Me.Text15.Name = "Text15"
        Me.Text15.Location = New System.Drawing.Point(432, 114)
        Me.Text15.Size = New System.Drawing.Size(230, 20)
        Me.P1.Controls.Add(Me.Text15)
        Me.Text14.Name = "Text14"
        Me.Text14.Location = New System.Drawing.Point(666, 114)
        Me.Text14.Size = New System.Drawing.Size(100, 20)
        Me.P1.Controls.Add(Me.Text14)
        Me.Frame14.Name = "Frame14"
        Me.Frame14.Location = New System.Drawing.Point(400, 144)
        Me.Frame14.Size = New System.Drawing.Size(366, 80)
        Me.P1.Controls.Add(Me.Frame14)
        Me._Text8_0.Name = "_Text8_0"
        Me._Text8_0.Location = New System.Drawing.Point(8, 18)
        Me._Text8_0.Size = New System.Drawing.Size(110, 20)
        Me.Frame14.Controls.Add(Me._Text8_0)
        Me._Text8_2.Name = "_Text8_2"
        Me._Text8_2.Location = New System.Drawing.Point(126, 18)
        Me._Text8_2.Size = New System.Drawing.Size(110, 20)
        Me.Frame14.Controls.Add(Me._Text8_2)
        Me._Text8_3.Name = "_Text8_3"
        Me._Text8_3.Location = New System.Drawing.Point(244, 18)
        Me._Text8_3.Size = New System.Drawing.Size(110, 20)
        Me.Frame14.Controls.Add(Me._Text8_3)
        Me.Text23.Name = "Text23"
        Me.Text23.Location = New System.Drawing.Point(8, 46)
        Me.Text23.Size = New System.Drawing.Size(170, 20)
        Me.Frame14.Controls.Add(Me.Text23)
        Me.Text24.Name = "Text24"
        Me.Text24.Location = New System.Drawing.Point(186, 46)
        Me.Text24.Size = New System.Drawing.Size(170, 20)
        Me.Frame14.Controls.Add(Me.Text24)
        Me.Command8.Name = "Command8"
        Me.Command8.Location = New System.Drawing.Point(400, 232)
        Me.Command8.Size = New System.Drawing.Size(180, 28)
        Me.Command8.Text = "Расчет армирования"
        Me.P1.Controls.Add(Me.Command8)
        Me.Command7.Name = "Command7"
        Me.Command7.Location = New System.Drawing.Point(586, 232)
        Me.Command7.Size = New System.Drawing.Size(180, 28)
        Me.Command7.Text = "Закрыть"
        Me.P1.Controls.Add(Me.Command7)
        Me._Text2_1.Name = "_Text2_1"
        Me._Text2_1.Location = New System.Drawing.Point(400, 232)
        Me._Text2_1.Size = New System.Drawing.Size(40, 20)
        Me._Text2_1.Visible = False
        Me.P1.Controls.Add(Me._Text2_1)
        Me._Text2_2.Name = "_Text2_2"
        Me._Text2_2.Location = New System.Drawing.Point(400, 232)
        Me._Text2_2.Size = New System.Drawing.Size(40, 20)
        Me._Text2_2.Visible = False
        Me.P1.Controls.Add(Me._Text2_2)
        Me._Text2_29.Name = "_Text2_29"
        Me._Text2_29.Location = New System.Drawing.Point(400, 232)
        Me._Text2_29.Size = New System.Drawing.Size(40, 20)
        Me._Text2_29.Visible = False
        Me.P1.Controls.Add(Me._Text2_29)
        Me.Text13.Name = "Text13"
        Me.Text13.Location = New System.Drawing.Point(400, 232)
        Me.Text13.Size = New System.Drawing.Size(40, 20)
        Me.Text13.Visible = False
        Me.P1.Controls.Add(Me.Text13)
        Me._Text1_1.Name = "_Text1_1"
        Me._Text1_1.Location = New System.Drawing.Point(400, 232)
        Me._Text1_1.Size = New System.Drawing.Size(40, 20)
        Me._Text1_1.Visible = False
        Me.P1.Controls.Add(Me._Text1_1)
        Me._Text1_2.Name = "_Text1_2"
        Me._Text1_2.Location = New System.Drawing.Point(400, 232)
        Me._Text1_2.Size = New System.Drawing.Size(40, 20)
        Me._Text1_2.Visible = False
        Me.P1.Controls.Add(Me._Text1_2)
        Me._Label6_0.Name = "_Label6_0"
        Me._Label6_0.Location = New System.Drawing.Point(8, 350)
        Me._Label6_0.Size = New System.Drawing.Size(124, 18)
        Me._Label6_0.Text = "Стенка S2 / S1, мм"
        Me.P1.Controls.Add(Me._Label6_0)
        Me._Label6_8.Name = "_Label6_8"
        Me._Label6_8.Location = New System.Drawing.Point(136, 350)
        Me._Label6_8.Size = New System.Drawing.Size(124, 18)
        Me._Label6_8.Text = "Плита S3, S4, мм"
        Me.P1.Controls.Add(Me._Label6_8)
        Me._Label3_1.Name = "_Label3_1"
        Me._Label3_1.Location = New System.Drawing.Point(264, 350)
        Me._Label3_1.Size = New System.Drawing.Size(124, 18)
        Me._Label3_1.Text = "Зуб S5, мм"
        Me.P1.Controls.Add(Me._Label3_1)
        Me._Label3_2.Name = "_Label3_2"
        Me._Label3_2.Location = New System.Drawing.Point(400, 232)
        Me._Label3_2.Size = New System.Drawing.Size(40, 18)
        Me._Label3_2.Visible = False
        Me.P1.Controls.Add(Me._Label3_2)
        Me._Label3_15.Name = "_Label3_15"
        Me._Label3_15.Location = New System.Drawing.Point(400, 232)
        Me._Label3_15.Size = New System.Drawing.Size(40, 18)
        Me._Label3_15.Visible = False
        Me.P1.Controls.Add(Me._Label3_15)
        Me.cboHKey.Name = "cboHKey"
        Me.cboHKey.Location = New System.Drawing.Point(8, 20)
        Me.cboHKey.Size = New System.Drawing.Size(40, 20)
        Me.cboHKey.Visible = False
        Me.Frame8.Controls.Add(Me.cboHKey)
        Me.Text19.Name = "Text19"
        Me.Text19.Location = New System.Drawing.Point(8, 22)
        Me.Text19.Size = New System.Drawing.Size(250, 20)
        Me.Frame8.Controls.Add(Me.Text19)
        Me.Command29.Name = "Command29"
        Me.Command29.Location = New System.Drawing.Point(266, 20)
        Me.Command29.Size = New System.Drawing.Size(100, 26)
        Me.Command29.Text = "Ввод"
        Me.Frame8.Controls.Add(Me.Command29)
        '
        ' Start state of the menus: one item of each choice checked; the main menus hidden until
        ' Timer10's countdown ends.
        '
        Me.lin2.Checked = True
        Me.m_yc1.Checked = True
        Me.m_geotegh2.Checked = True
        Me.m_yn115.Checked = True
        Me.m_trenie.Enabled = False
        Me._sem_1.Checked = True
        Me.m_e1.Checked = True
        Me.stgl1.Checked = True
        Me.m_oprokid.Checked = True
        Me.erer.Checked = True
        Me.m_bok_pos.Checked = True
        Me.m_sp1.Checked = True
        Me.m_yn12.Visible = False
        Me.m_yn115.Visible = False
        Me.m_yn11.Visible = False
        Me.f.Visible = False
        Me.m_trenie.Visible = False
        Me.m_dop.Visible = False
        Me.spra1.Visible = False
        Me.opr.Visible = False
        Me.m_tr.Visible = False
        Me.m_yc.Visible = False
        Me.m_yn.Visible = False
        Me.m_seism.Visible = False
        Me.m_sdvig.Visible = False
        Me.m_raschet.Visible = False
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(1390, 24)
        '
        ' Lists: Combo1 the concrete classes B10 to B60 (Combo1_SelectedIndexChanged fills their
        ' Rb, Rbt, Eb, Rb,ser, Rbt,ser) and manual entry last; Combo2 Rs and Combo6 Rs,ser of the same
        ' rebar classes in kgf/cm2, value first; Combo3 the loads Q2, index 4 the user's own.
        '
        Me.Combo1.Items.AddRange(New Object() {"B10", "B15", "B20", "B25", "B30", "B35", "B40", "B45", "B50", "B55", "B60", "Задать вручную"})
        Me.Combo2.Items.AddRange(New Object() {"2142 (A240)", "3570 (A400)", "4437 (A500)", "4233 (B500)"})
        Me.Combo6.Items.AddRange(New Object() {"2448 (A240)", "4080 (A400)", "5100 (A500)", "5100 (B500)"})
        ' The meshes' bar diameters, mm, under the labels of their pairs: Combo5 / Combo4 the stem's
        ' faces S1 / S2, Combo7 / Combo8 the slab, Combo9 / Combo10 the tooth (balka reads the index).
        Dim ds() As Object = {"10", "12", "14", "16", "18", "20", "22", "25", "28", "32", "36", "40"}
        Me.Combo4.Items.AddRange(ds) : Me.Combo5.Items.AddRange(ds) : Me.Combo7.Items.AddRange(ds)
        Me.Combo8.Items.AddRange(ds) : Me.Combo9.Items.AddRange(ds) : Me.Combo10.Items.AddRange(ds)
        Me.Combo3.Items.AddRange(New Object() {"СК", "АК", "НК-80", "НГ-60", "Нагрузка пользователя"})
        Me.Combo3.SelectedIndex = 4
        ' The item the licence routines select is hidden text that the source does not hold; an empty
        ' item stands in for it.
        Me.cboHKey.Items.AddRange(New Object() {""})
        '
        ' ms1: row 0 is the header row, rows 1 to t1(10) the soil layers; columns 0 to 7.
        '
        Me.ms1.ColumnCount = 8
        Me.ms1.Columns(0).HeaderText = "№"
        Me.ms1.Columns(1).HeaderText = "Грунт"
        Me.ms1.Columns(2).HeaderText = "Толщина, м"
        Me.ms1.Columns(3).HeaderText = "R, т/м2"
        Me.ms1.Columns(4).HeaderText = "γ, т/м3"
        Me.ms1.Columns(5).HeaderText = "γI, т/м3"
        Me.ms1.Columns(6).HeaderText = "φI, град"
        Me.ms1.Columns(7).HeaderText = "cI, т/м2"
        Me.ms1.Rows = 1
        Me.t2.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.Check1.Checked = True
        Me.Op1.Checked = True
        ' Without a tooth angle the offset bz1 is entered and α is locked (Check2_CheckStateChanged).
        Me._t1_20.Enabled = False
        ' Sliding by the design manual (lin2) on non-rock soil takes no friction coefficient (m_yc1_Click).
        Me._Label6_1.Visible = False
        Me._t1_12.Visible = False
        Me.Label35.Visible = False
        Me._t1_29.Visible = False
        Me.Image3.Visible = False
        Me.Image4.Visible = False
        Me.PictureBox1.Visible = False
        Me.pb1.Visible = False
        Me.pb1.SetBounds(320, 744, 255, 16)
        Me.Frame1.Enabled = False
        Me.Frame2.Enabled = False
        Me.Frame3.Visible = False
        Me.Frame8.Visible = False
        Me.Frame11.Visible = False
        '
        ' Timers: Timer2, Timer8, Timer10, Timer11 and Timer13 start the program; the others are started
        ' by the code. Timer10 counts the seconds of dott; Timer1 polls for the solver's answer.
        '
        Me.Timer1.Interval = 1000
        Me.Timer2.Interval = 100
        Me.Timer2.Enabled = True
        Me.Timer3.Interval = 100
        Me.Timer4.Interval = 100
        Me.Timer5.Interval = 1000
        Me.Timer6.Interval = 100
        Me.Timer7.Interval = 100
        Me.Timer8.Interval = 200
        Me.Timer8.Enabled = True
        Me.Timer9.Interval = 100
        Me.Timer10.Interval = 1000
        Me.Timer10.Enabled = True
        Me.Timer11.Interval = 100
        Me.Timer11.Enabled = True
        Me.Timer12.Interval = 100
        Me.Timer13.Interval = 1000
        Me.Timer13.Enabled = True
        Me.Timer14.Interval = 100
        Me.Timer33.Interval = 100
        '
        ' Control arrays.
        '
        Me.t1.SetIndex(Me._t1_0, CType(0, Short))
        Me.t1.SetIndex(Me._t1_1, CType(1, Short))
        Me.t1.SetIndex(Me._t1_2, CType(2, Short))
        Me.t1.SetIndex(Me._t1_3, CType(3, Short))
        Me.t1.SetIndex(Me._t1_4, CType(4, Short))
        Me.t1.SetIndex(Me._t1_5, CType(5, Short))
        Me.t1.SetIndex(Me._t1_6, CType(6, Short))
        Me.t1.SetIndex(Me._t1_7, CType(7, Short))
        Me.t1.SetIndex(Me._t1_8, CType(8, Short))
        Me.t1.SetIndex(Me._t1_9, CType(9, Short))
        Me.t1.SetIndex(Me._t1_10, CType(10, Short))
        Me.t1.SetIndex(Me._t1_11, CType(11, Short))
        Me.t1.SetIndex(Me._t1_12, CType(12, Short))
        Me.t1.SetIndex(Me._t1_13, CType(13, Short))
        Me.t1.SetIndex(Me._t1_14, CType(14, Short))
        Me.t1.SetIndex(Me._t1_15, CType(15, Short))
        Me.t1.SetIndex(Me._t1_16, CType(16, Short))
        Me.t1.SetIndex(Me._t1_17, CType(17, Short))
        Me.t1.SetIndex(Me._t1_18, CType(18, Short))
        Me.t1.SetIndex(Me._t1_19, CType(19, Short))
        Me.t1.SetIndex(Me._t1_20, CType(20, Short))
        Me.t1.SetIndex(Me._t1_21, CType(21, Short))
        Me.t1.SetIndex(Me._t1_22, CType(22, Short))
        Me.t1.SetIndex(Me._t1_23, CType(23, Short))
        Me.t1.SetIndex(Me._t1_24, CType(24, Short))
        Me.t1.SetIndex(Me._t1_25, CType(25, Short))
        Me.t1.SetIndex(Me._t1_26, CType(26, Short))
        Me.t1.SetIndex(Me._t1_27, CType(27, Short))
        Me.t1.SetIndex(Me._t1_28, CType(28, Short))
        Me.t1.SetIndex(Me._t1_29, CType(29, Short))
        Me.Text1.SetIndex(Me._Text1_0, CType(0, Short))
        Me.Text1.SetIndex(Me._Text1_1, CType(1, Short))
        Me.Text1.SetIndex(Me._Text1_2, CType(2, Short))
        Me.Text1.SetIndex(Me._Text1_20, CType(20, Short))
        Me.Text2.SetIndex(Me._Text2_0, CType(0, Short))
        Me.Text2.SetIndex(Me._Text2_1, CType(1, Short))
        Me.Text2.SetIndex(Me._Text2_2, CType(2, Short))
        Me.Text2.SetIndex(Me._Text2_3, CType(3, Short))
        Me.Text2.SetIndex(Me._Text2_4, CType(4, Short))
        Me.Text2.SetIndex(Me._Text2_5, CType(5, Short))
        Me.Text2.SetIndex(Me._Text2_6, CType(6, Short))
        Me.Text2.SetIndex(Me._Text2_7, CType(7, Short))
        Me.Text2.SetIndex(Me._Text2_8, CType(8, Short))
        Me.Text2.SetIndex(Me._Text2_9, CType(9, Short))
        Me.Text2.SetIndex(Me._Text2_10, CType(10, Short))
        Me.Text2.SetIndex(Me._Text2_24, CType(24, Short))
        Me.Text2.SetIndex(Me._Text2_25, CType(25, Short))
        Me.Text2.SetIndex(Me._Text2_29, CType(29, Short))
        Me.Text8.SetIndex(Me._Text8_0, CType(0, Short))
        Me.Text8.SetIndex(Me._Text8_1, CType(1, Short))
        Me.Text8.SetIndex(Me._Text8_2, CType(2, Short))
        Me.Text8.SetIndex(Me._Text8_3, CType(3, Short))
        Me.Text22.SetIndex(Me._Text22_0, CType(0, Short))
        Me.Text22.SetIndex(Me._Text22_1, CType(1, Short))
        Me.Text22.SetIndex(Me._Text22_2, CType(2, Short))
        Me.Text22.SetIndex(Me._Text22_3, CType(3, Short))
        Me.Text22.SetIndex(Me._Text22_4, CType(4, Short))
        Me.Text22.SetIndex(Me._Text22_5, CType(5, Short))
        Me.Text22.SetIndex(Me._Text22_6, CType(6, Short))
        Me.Text22.SetIndex(Me._Text22_7, CType(7, Short))
        Me.Text22.SetIndex(Me._Text22_8, CType(8, Short))
        Me.Label3.SetIndex(Me._Label3_0, CType(0, Short))
        Me.Label3.SetIndex(Me._Label3_1, CType(1, Short))
        Me.Label3.SetIndex(Me._Label3_2, CType(2, Short))
        Me.Label3.SetIndex(Me._Label3_3, CType(3, Short))
        Me.Label3.SetIndex(Me._Label3_15, CType(15, Short))
        Me.Label6.SetIndex(Me._Label6_0, CType(0, Short))
        Me.Label6.SetIndex(Me._Label6_1, CType(1, Short))
        Me.Label6.SetIndex(Me._Label6_2, CType(2, Short))
        Me.Label6.SetIndex(Me._Label6_3, CType(3, Short))
        Me.Label6.SetIndex(Me._Label6_4, CType(4, Short))
        Me.Label6.SetIndex(Me._Label6_5, CType(5, Short))
        Me.Label6.SetIndex(Me._Label6_6, CType(6, Short))
        Me.Label6.SetIndex(Me._Label6_7, CType(7, Short))
        Me.Label6.SetIndex(Me._Label6_8, CType(8, Short))
        Me.sem.SetIndex(Me._sem_1, CType(1, Short))
        Me.sem.SetIndex(Me._sem_2, CType(2, Short))
        Me.sem.SetIndex(Me._sem_3, CType(3, Short))
        Me.sem.SetIndex(Me._sem_4, CType(4, Short))
        '
        ' Form1
        '
        Me.ClientSize = New System.Drawing.Size(1390, 840)
        Me.Controls.Add(Me.Frame8)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame11)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Image4)
        Me.Controls.Add(Me.Image3)
        Me.Controls.Add(Me.PictureBox1)
        Me.Frame1.Controls.Add(Me.pb1)
        Me.Controls.Add(Me.MainMenu1)
        Me.MainMenuStrip = Me.MainMenu1
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Расчет подпорной стены"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
