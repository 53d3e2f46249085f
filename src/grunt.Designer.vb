Partial Class grunt
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents dgv1 As System.Windows.Forms.DataGridView
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Public WithEvents Check3 As System.Windows.Forms.CheckBox
    Public WithEvents Text21 As System.Windows.Forms.TextBox
    Public WithEvents Text20 As System.Windows.Forms.TextBox
    Public WithEvents Combo3 As System.Windows.Forms.ComboBox
    Public WithEvents _t1_24 As System.Windows.Forms.TextBox
    Public WithEvents _t1_6 As System.Windows.Forms.TextBox
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents _t1_29 As System.Windows.Forms.TextBox
    Public WithEvents Label35 As System.Windows.Forms.Label
    Public WithEvents t1_10 As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents TextBox1 As System.Windows.Forms.TextBox
    Public WithEvents Button3 As System.Windows.Forms.Button
    Public WithEvents Button2 As System.Windows.Forms.Button
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents TextBox2 As System.Windows.Forms.TextBox
    Public WithEvents Command14 As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Public WithEvents m_bok As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_bok_pos1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_bok_sp1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m_yn As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m_yn12_ As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m_yn115_ As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m_yn11_ As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m_stena As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents stgl_ As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents stgl1_ As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m_seism As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _sem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _sem2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _sem3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _sem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_tr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Command11 As System.Windows.Forms.Button
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents TextBox3 As System.Windows.Forms.TextBox
    Public WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_udel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Public WithEvents TextBox4 As System.Windows.Forms.TextBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents TextBox5 As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Tab1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    Private components As System.ComponentModel.IContainer
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Tab1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.t2 = New System.Windows.Forms.RichTextBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.dgv1 = New System.Windows.Forms.DataGridView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.t1_10 = New System.Windows.Forms.TextBox()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Command11 = New System.Windows.Forms.Button()
        Me.Combo3 = New System.Windows.Forms.ComboBox()
        Me.Check3 = New System.Windows.Forms.CheckBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me._t1_29 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me._t1_6 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Text21 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me._t1_24 = New System.Windows.Forms.TextBox()
        Me.rb1 = New System.Windows.Forms.RadioButton()
        Me.rb2 = New System.Windows.Forms.RadioButton()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command14 = New System.Windows.Forms.Button()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.Frame11 = New System.Windows.Forms.GroupBox()
        Me.Check4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me._Text8_1 = New System.Windows.Forms.TextBox()
        Me._Text8_0 = New System.Windows.Forms.TextBox()
        Me._Text8_3 = New System.Windows.Forms.TextBox()
        Me._Text8_2 = New System.Windows.Forms.TextBox()
        Me.Text24 = New System.Windows.Forms.TextBox()
        Me.Text23 = New System.Windows.Forms.TextBox()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me._Label6_6 = New System.Windows.Forms.Label()
        Me._Text1_4 = New System.Windows.Forms.TextBox()
        Me._Label6_5 = New System.Windows.Forms.Label()
        Me.Combo8 = New System.Windows.Forms.ComboBox()
        Me._Label6_4 = New System.Windows.Forms.Label()
        Me._Text1_0 = New System.Windows.Forms.TextBox()
        Me._Label6_1 = New System.Windows.Forms.Label()
        Me._Text1_3 = New System.Windows.Forms.TextBox()
        Me._Label3_1 = New System.Windows.Forms.Label()
        Me.Combo4 = New System.Windows.Forms.ComboBox()
        Me._Label3_15 = New System.Windows.Forms.Label()
        Me._Text1_20 = New System.Windows.Forms.TextBox()
        Me._Label6_3 = New System.Windows.Forms.Label()
        Me._Text1_1 = New System.Windows.Forms.TextBox()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.Image2 = New System.Windows.Forms.PictureBox()
        Me.Image3 = New System.Windows.Forms.PictureBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me._Text2_3 = New System.Windows.Forms.TextBox()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Combo2 = New System.Windows.Forms.ComboBox()
        Me._Label6_2 = New System.Windows.Forms.Label()
        Me.Combo6 = New System.Windows.Forms.ComboBox()
        Me._Label6_0 = New System.Windows.Forms.Label()
        Me.Combo5 = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Frame8 = New System.Windows.Forms.GroupBox()
        Me.Combo1 = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me._Text2_24 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me._Text2_25 = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me._Text2_32 = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me._Text2_33 = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me._Text2_34 = New System.Windows.Forms.TextBox()
        Me.txtKey = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.DBGrid2 = New System.Windows.Forms.DataGridView()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.Command8 = New System.Windows.Forms.Button()
        Me._Text2_0 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.lblValue = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.pb1 = New System.Windows.Forms.ProgressBar()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.m_bok = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_bok_pos1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_bok_sp1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_yn = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_yn12_ = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_yn115_ = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_yn11_ = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_stena = New System.Windows.Forms.ToolStripMenuItem()
        Me.stgl_ = New System.Windows.Forms.ToolStripMenuItem()
        Me.stgl1_ = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_seism = New System.Windows.Forms.ToolStripMenuItem()
        Me._sem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._sem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._sem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._sem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_tr = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_shirina_nepr = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_shirina_prod = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_kf_nagr = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_udel = New System.Windows.Forms.ToolStripMenuItem()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        Me.m_bok.Text = "Боковое давление"
        Me.m_bok.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_bok_pos1, Me.m_bok_sp1})
        Me.m_bok_pos1.Text = "(формула 4)"
        Me.m_bok_pos1.Checked = True
        Me.m_bok_sp1.Text = "(формула П.4 СП101.13330.2023)"
        Me.m_yn.Text = "Уровень ответственности"
        Me.m_yn.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_yn12_, Me.m_yn115_, Me.m_yn11_})
        Me.m_yn12_.Text = "Повышенный"
        Me.m_yn115_.Text = "Нормальный"
        Me.m_yn115_.Checked = True
        Me.m_yn11_.Text = "Пониженный"
        Me.m_stena.Text = "Стена"
        Me.m_stena.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stgl_, Me.stgl1_})
        Me.stgl_.Text = "Гладкая стена (б=0)"
        Me.stgl_.Checked = True
        Me.stgl1_.Text = "Шероховатая стена (б=Ф/2)"
        Me.m_seism.Text = "Сейсмичность"
        Me.m_seism.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._sem1, Me._sem2, Me._sem3, Me._sem4})
        Me._sem1.Text = "6 баллов"
        Me._sem1.Checked = True
        Me._sem2.Text = "7 баллов"
        Me._sem3.Text = "8 баллов"
        Me._sem4.Text = "9 баллов"
        Me.m_tr.Text = "Трещины"
        Me.m_tr.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_shirina_nepr, Me.m_shirina_prod, Me.ToolStripSeparator2, Me.m_kf_nagr, Me.ToolStripSeparator1, Me.m_udel})
        Me.m_shirina_nepr.Text = "0.4 (мм) - Допустимая ширина непродолжительного раскрытия"
        Me.m_shirina_prod.Text = "0.3 (мм) - Допустимая ширина продолжительного раскрытия"
        Me.m_kf_nagr.Text = "1.15 - Коэффициент привидения расчетных нагрузок к нормативным"
        Me.m_udel.Text = "Учитывать удерживающую способность"
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_bok, Me.m_yn, Me.m_stena, Me.m_seism, Me.m_tr})
        Me.Tab1.SetBounds(0, 24, 1000, 650)
        Me.Controls.Add(Me.Tab1)
        Me.TabPage1.Text = "Расчет заделки"
        Me.Tab1.Controls.Add(Me.TabPage1)
        Me.TabPage2.Text = "Ж/б свая"
        Me.Tab1.Controls.Add(Me.TabPage2)
        Me.TabPage3.Text = "Стальной элемент"
        Me.Tab1.Controls.Add(Me.TabPage3)
        Me.t2.SetBounds(600, 0, 100, 20)
        Me.t2.Visible = False
        Me.Controls.Add(Me.t2)
        Me.Text1.SetBounds(710, 0, 60, 20)
        Me.Text1.Visible = False
        Me.Controls.Add(Me.Text1)
        Me.PictureBox2.SetBounds(780, 0, 20, 20)
        Me.PictureBox2.Visible = False
        Me.Controls.Add(Me.PictureBox2)
        Me.PictureBox3.SetBounds(810, 0, 20, 20)
        Me.PictureBox3.Visible = False
        Me.Controls.Add(Me.PictureBox3)
        Me.GroupBox1.SetBounds(6, 6, 260, 230)
        Me.GroupBox1.Text = "Схема"
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.PictureBox1.SetBounds(6, 18, 248, 204)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox2.SetBounds(272, 6, 712, 230)
        Me.GroupBox2.Text = "Инженерно-геологические элементы (сверху вниз)"
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.dgv1.SetBounds(6, 18, 700, 204)
        Me.GroupBox2.Controls.Add(Me.dgv1)
        Me.Label4.SetBounds(10, 248, 115, 20)
        Me.Label4.Text = "Количество слоев:"
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.t1_10.SetBounds(128, 245, 40, 20)
        Me.TabPage1.Controls.Add(Me.t1_10)
        Me.Command6.SetBounds(172, 243, 80, 24)
        Me.Command6.Text = "Принять"
        Me.TabPage1.Controls.Add(Me.Command6)
        Me.Button1.SetBounds(272, 243, 110, 24)
        Me.Button1.Text = "Очистить"
        Me.TabPage1.Controls.Add(Me.Button1)
        Me.Button2.SetBounds(388, 243, 110, 24)
        Me.Button2.Text = "Удалить строку"
        Me.TabPage1.Controls.Add(Me.Button2)
        Me.Button3.SetBounds(504, 243, 110, 24)
        Me.Button3.Text = "Вставить строку"
        Me.TabPage1.Controls.Add(Me.Button3)
        Me.Label1.SetBounds(10, 281, 170, 20)
        Me.Label1.Text = "Глубина котлована H, мм:"
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TextBox1.SetBounds(185, 278, 70, 20)
        Me.TabPage1.Controls.Add(Me.TextBox1)
        Me.CheckBox4.SetBounds(272, 278, 130, 22)
        Me.CheckBox4.Text = "Грунтовые воды"
        Me.TabPage1.Controls.Add(Me.CheckBox4)
        Me.Label3.SetBounds(405, 281, 60, 20)
        Me.Label3.Text = "Hw, мм:"
        Me.Label3.Visible = False
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TextBox2.SetBounds(468, 278, 70, 20)
        Me.TextBox2.Visible = False
        Me.TabPage1.Controls.Add(Me.TextBox2)
        Me.Command11.SetBounds(544, 276, 26, 24)
        Me.Command11.Text = "?"
        Me.Command11.Visible = False
        Me.TabPage1.Controls.Add(Me.Command11)
        Me.Combo3.SetBounds(10, 311, 245, 21)
        Me.Combo3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo3.Items.AddRange(New Object() {"8.94 т/м2", "АК", "НК-80", "НГ-60", "Задать"})
        Me.Combo3.SelectedIndex = 4
        Me.TabPage1.Controls.Add(Me.Combo3)
        Me.Check3.SetBounds(272, 311, 160, 22)
        Me.Check3.Text = "Наклонная засыпка"
        Me.TabPage1.Controls.Add(Me.Check3)
        Me.Label35.SetBounds(440, 314, 70, 20)
        Me.Label35.Text = "p, градус:"
        Me.Label35.Visible = False
        Me.TabPage1.Controls.Add(Me.Label35)
        Me._t1_29.SetBounds(512, 311, 50, 20)
        Me._t1_29.Text = "0"
        Me._t1_29.Visible = False
        Me.TabPage1.Controls.Add(Me._t1_29)
        Me.Label2.SetBounds(10, 347, 110, 20)
        Me.Label2.Text = "Q2, т/м2:"
        Me.TabPage1.Controls.Add(Me.Label2)
        Me._t1_6.SetBounds(120, 344, 70, 20)
        Me.TabPage1.Controls.Add(Me._t1_6)
        Me.Label5.SetBounds(200, 347, 50, 20)
        Me.Label5.Text = "a, мм:"
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.Text20.SetBounds(250, 344, 60, 20)
        Me.Text20.Text = "0"
        Me.TabPage1.Controls.Add(Me.Text20)
        Me.Label6.SetBounds(318, 347, 55, 20)
        Me.Label6.Text = "b0, мм:"
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.Text21.SetBounds(375, 344, 60, 20)
        Me.TabPage1.Controls.Add(Me.Text21)
        Me.Label28.SetBounds(445, 347, 110, 20)
        Me.Label28.Text = "Длит. доля Q2:"
        Me.TabPage1.Controls.Add(Me.Label28)
        Me._t1_24.SetBounds(555, 344, 40, 20)
        Me._t1_24.Text = "1"
        Me.TabPage1.Controls.Add(Me._t1_24)
        Me.rb1.SetBounds(10, 378, 330, 22)
        Me.rb1.Text = "Геотехническая категория 1"
        Me.rb1.Checked = True
        Me.TabPage1.Controls.Add(Me.rb1)
        Me.rb2.SetBounds(10, 402, 330, 22)
        Me.rb2.Text = "Геотехническая категория 2, 3"
        Me.TabPage1.Controls.Add(Me.rb2)
        Me.Button5.SetBounds(345, 388, 26, 24)
        Me.Button5.Text = "?"
        Me.TabPage1.Controls.Add(Me.Button5)
        Me.CheckBox1.SetBounds(10, 436, 260, 22)
        Me.CheckBox1.Text = "Задать глубину заделки"
        Me.TabPage1.Controls.Add(Me.CheckBox1)
        Me.Label7.SetBounds(10, 466, 170, 20)
        Me.Label7.Text = "Глубина заделки, мм:"
        Me.Label7.Visible = False
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TextBox3.SetBounds(185, 463, 70, 20)
        Me.TextBox3.Visible = False
        Me.TabPage1.Controls.Add(Me.TextBox3)
        Me.GroupBox3.SetBounds(620, 270, 364, 150)
        Me.GroupBox3.Text = "Результаты"
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.Label9.SetBounds(8, 24, 230, 20)
        Me.Label9.Text = "Мин. глубина заделки hz, мм:"
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.TextBox5.SetBounds(240, 21, 110, 20)
        Me.TextBox5.ReadOnly = True
        Me.GroupBox3.Controls.Add(Me.TextBox5)
        Me.Label8.SetBounds(8, 52, 230, 20)
        Me.Label8.Text = "Проверка заданной заделки:"
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.TextBox4.SetBounds(240, 49, 110, 20)
        Me.TextBox4.ReadOnly = True
        Me.GroupBox3.Controls.Add(Me.TextBox4)
        Me.Label11.SetBounds(8, 82, 345, 20)
        Me.Label11.Text = ""
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.Label12.SetBounds(8, 108, 345, 20)
        Me.Label12.Text = ""
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.Command3.SetBounds(620, 430, 110, 30)
        Me.Command3.Text = "Расчет"
        Me.TabPage1.Controls.Add(Me.Command3)
        Me.Command14.SetBounds(740, 430, 110, 30)
        Me.Command14.Text = "Схема"
        Me.TabPage1.Controls.Add(Me.Command14)
        Me.CheckBox2.SetBounds(862, 434, 100, 22)
        Me.CheckBox2.Text = "Отчет"
        Me.CheckBox2.Checked = True
        Me.TabPage1.Controls.Add(Me.CheckBox2)
        Me.Frame1.SetBounds(6, 6, 978, 600)
        Me.Frame1.Text = "Расчет ж/б сваи"
        Me.TabPage2.Controls.Add(Me.Frame1)
        Me.TextBox6.SetBounds(900, 12, 40, 20)
        Me.TextBox6.Visible = False
        Me.Frame1.Controls.Add(Me.TextBox6)
        Me.GroupBox4.SetBounds(8, 20, 300, 190)
        Me.GroupBox4.Text = "Нагрузки"
        Me.Frame1.Controls.Add(Me.GroupBox4)
        Me.GroupBox5.SetBounds(8, 18, 284, 164)
        Me.GroupBox5.Text = "Коэффициент"
        Me.GroupBox4.Controls.Add(Me.GroupBox5)
        Me.Label10.SetBounds(8, 20, 268, 20)
        Me.Label10.Text = "Коэффициент условий работы:"
        Me.GroupBox5.Controls.Add(Me.Label10)
        Me.RadioButton1.SetBounds(8, 42, 260, 22)
        Me.RadioButton1.Text = "1.0"
        Me.RadioButton1.Checked = True
        Me.GroupBox5.Controls.Add(Me.RadioButton1)
        Me.RadioButton2.SetBounds(8, 64, 260, 22)
        Me.RadioButton2.Text = "0.9"
        Me.GroupBox5.Controls.Add(Me.RadioButton2)
        Me.RadioButton3.SetBounds(8, 86, 260, 22)
        Me.RadioButton3.Text = "0.8"
        Me.GroupBox5.Controls.Add(Me.RadioButton3)
        Me.RadioButton4.SetBounds(8, 108, 260, 22)
        Me.RadioButton4.Text = "0.7"
        Me.GroupBox5.Controls.Add(Me.RadioButton4)
        Me.RadioButton5.SetBounds(8, 130, 260, 22)
        Me.RadioButton5.Text = "1.0 (прочее)"
        Me.GroupBox5.Controls.Add(Me.RadioButton5)
        Me.Frame11.SetBounds(8, 216, 300, 80)
        Me.Frame11.Text = "Проверки"
        Me.Frame1.Controls.Add(Me.Frame11)
        Me.Check4.SetBounds(8, 20, 280, 22)
        Me.Check4.Text = "Расчет по поперечной силе (Qb)"
        Me.Frame11.Controls.Add(Me.Check4)
        Me.CheckBox3.SetBounds(8, 46, 280, 22)
        Me.CheckBox3.Text = "Расчет по трещинам (Acrc)"
        Me.Frame11.Controls.Add(Me.CheckBox3)
        Me.Frame5.SetBounds(8, 302, 300, 180)
        Me.Frame5.Text = "Результаты"
        Me.Frame1.Controls.Add(Me.Frame5)
        Me._Text8_1.SetBounds(8, 20, 280, 20)
        Me._Text8_1.Text = "M:"
        Me._Text8_1.ReadOnly = True
        Me._Text8_1.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
        Me.Frame5.Controls.Add(Me._Text8_1)
        Me._Text8_0.SetBounds(8, 46, 280, 20)
        Me._Text8_0.Text = "As:"
        Me._Text8_0.ReadOnly = True
        Me._Text8_0.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
        Me.Frame5.Controls.Add(Me._Text8_0)
        Me._Text8_3.SetBounds(8, 72, 280, 20)
        Me._Text8_3.Text = "Qb:"
        Me._Text8_3.ReadOnly = True
        Me._Text8_3.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
        Me.Frame5.Controls.Add(Me._Text8_3)
        Me._Text8_2.SetBounds(8, 98, 280, 20)
        Me._Text8_2.Text = "Qa:"
        Me._Text8_2.ReadOnly = True
        Me._Text8_2.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
        Me.Frame5.Controls.Add(Me._Text8_2)
        Me.Text24.SetBounds(8, 124, 280, 20)
        Me.Text24.Text = "Acrc:"
        Me.Text24.ReadOnly = True
        Me.Text24.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
        Me.Frame5.Controls.Add(Me.Text24)
        Me.Text23.SetBounds(8, 150, 280, 20)
        Me.Text23.Text = "Acrc:"
        Me.Text23.ReadOnly = True
        Me.Text23.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
        Me.Frame5.Controls.Add(Me.Text23)
        Me.Frame6.SetBounds(316, 20, 330, 300)
        Me.Frame6.Text = "Армирование"
        Me.Frame1.Controls.Add(Me.Frame6)
        Me._Label6_6.SetBounds(8, 23, 200, 20)
        Me._Label6_6.Text = "Продольные стержни (n/угол):"
        Me.Frame6.Controls.Add(Me._Label6_6)
        Me._Text1_4.SetBounds(210, 20, 110, 20)
        Me._Text1_4.Text = "8"
        Me.Frame6.Controls.Add(Me._Text1_4)
        Me._Label6_5.SetBounds(8, 51, 200, 20)
        Me._Label6_5.Text = "Диаметр продольных, мм:"
        Me.Frame6.Controls.Add(Me._Label6_5)
        Me.Combo8.SetBounds(210, 48, 110, 20)
        Me.Combo8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo8.Items.AddRange(New Object() {"12", "14", "16", "18", "20", "22", "25", "28", "32", "36", "40"})
        Me.Combo8.SelectedIndex = 6
        Me.Frame6.Controls.Add(Me.Combo8)
        Me._Label6_4.SetBounds(8, 79, 200, 20)
        Me._Label6_4.Text = "Поперечные стержни, шт:"
        Me.Frame6.Controls.Add(Me._Label6_4)
        Me._Text1_0.SetBounds(210, 76, 110, 20)
        Me._Text1_0.Text = "2"
        Me.Frame6.Controls.Add(Me._Text1_0)
        Me._Label6_1.SetBounds(8, 107, 200, 20)
        Me._Label6_1.Text = "Шаг поперечных, мм:"
        Me.Frame6.Controls.Add(Me._Label6_1)
        Me._Text1_3.SetBounds(210, 104, 110, 20)
        Me._Text1_3.Text = "200"
        Me.Frame6.Controls.Add(Me._Text1_3)
        Me._Label3_1.SetBounds(8, 135, 200, 20)
        Me._Label3_1.Text = "Диаметр поперечных, мм:"
        Me.Frame6.Controls.Add(Me._Label3_1)
        Me.Combo4.SetBounds(210, 132, 110, 20)
        Me.Combo4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo4.Items.AddRange(New Object() {"6", "8", "10", "12", "14"})
        Me.Combo4.SelectedIndex = 1
        Me.Frame6.Controls.Add(Me.Combo4)
        Me._Label3_15.SetBounds(8, 163, 200, 20)
        Me._Label3_15.Text = "Защитный слой a, мм:"
        Me.Frame6.Controls.Add(Me._Label3_15)
        Me._Text1_20.SetBounds(210, 160, 110, 20)
        Me._Text1_20.Text = "50"
        Me.Frame6.Controls.Add(Me._Text1_20)
        Me._Label6_3.SetBounds(8, 191, 200, 20)
        Me._Label6_3.Text = "Коэффициент:"
        Me.Frame6.Controls.Add(Me._Label6_3)
        Me._Text1_1.SetBounds(210, 188, 110, 20)
        Me._Text1_1.Text = "1"
        Me.Frame6.Controls.Add(Me._Text1_1)
        Me.Image1.SetBounds(8, 220, 40, 40)
        Me.Image1.Visible = False
        Me.Frame6.Controls.Add(Me.Image1)
        Me.Image2.SetBounds(56, 220, 40, 40)
        Me.Image2.Visible = False
        Me.Frame6.Controls.Add(Me.Image2)
        Me.Image3.SetBounds(104, 220, 40, 40)
        Me.Image3.Visible = False
        Me.Frame6.Controls.Add(Me.Image3)
        Me.Frame2.SetBounds(316, 326, 330, 56)
        Me.Frame2.Text = "Диаметр сваи, мм"
        Me.Frame1.Controls.Add(Me.Frame2)
        Me._Text2_3.SetBounds(210, 22, 110, 20)
        Me._Text2_3.Text = "500"
        Me.Frame2.Controls.Add(Me._Text2_3)
        Me.Frame4.SetBounds(654, 20, 316, 140)
        Me.Frame4.Text = "Арматура"
        Me.Frame1.Controls.Add(Me.Frame4)
        Me.Label31.SetBounds(8, 23, 130, 20)
        Me.Label31.Text = "Rs, кгс/см2:"
        Me.Frame4.Controls.Add(Me.Label31)
        Me.Combo2.SetBounds(140, 20, 168, 21)
        Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo2.Items.AddRange(New Object() {"2150 (A240)", "3550 (A400)", "4430 (A500)"})
        Me.Combo2.SelectedIndex = 1
        Me.Frame4.Controls.Add(Me.Combo2)
        Me._Label6_2.SetBounds(8, 51, 130, 20)
        Me._Label6_2.Text = "Rs,ser, кгс/см2:"
        Me.Frame4.Controls.Add(Me._Label6_2)
        Me.Combo6.SetBounds(140, 48, 168, 21)
        Me.Combo6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo6.Items.AddRange(New Object() {"2400 (A240)", "4000 (A400)", "5000 (A500)"})
        Me.Combo6.SelectedIndex = 1
        Me.Frame4.Controls.Add(Me.Combo6)
        Me._Label6_0.SetBounds(8, 79, 130, 20)
        Me._Label6_0.Text = "Rsw, кгс/см2:"
        Me.Frame4.Controls.Add(Me._Label6_0)
        Me.Combo5.SetBounds(140, 76, 168, 21)
        Me.Combo5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo5.Items.AddRange(New Object() {"1700 (A240)", "2850 (A400)", "3000 (A500)"})
        Me.Combo5.SelectedIndex = 1
        Me.Frame4.Controls.Add(Me.Combo5)
        Me.Label14.SetBounds(8, 108, 300, 20)
        Me.Label14.Text = ""
        Me.Frame4.Controls.Add(Me.Label14)
        Me.Frame8.SetBounds(654, 166, 316, 210)
        Me.Frame8.Text = "Бетон"
        Me.Frame1.Controls.Add(Me.Frame8)
        Me.Combo1.SetBounds(140, 20, 168, 21)
        Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo1.Items.AddRange(New Object() {"В2.5", "В3.5", "В5", "В7.5", "В10", "В12.5", "В15", "В20", "В25", "В30", "В35", "В40", "В45", "В50", "В55", "В60", "Задать"})
        Me.Combo1.SelectedIndex = 8
        Me.Frame8.Controls.Add(Me.Combo1)
        Me.Label22.SetBounds(8, 51, 130, 20)
        Me.Label22.Text = "Rb, т/м2:"
        Me.Frame8.Controls.Add(Me.Label22)
        Me._Text2_24.SetBounds(140, 48, 168, 20)
        Me._Text2_24.ReadOnly = True
        Me.Frame8.Controls.Add(Me._Text2_24)
        Me.Label23.SetBounds(8, 79, 130, 20)
        Me.Label23.Text = "Rbt, т/м2:"
        Me.Frame8.Controls.Add(Me.Label23)
        Me._Text2_25.SetBounds(140, 76, 168, 20)
        Me._Text2_25.ReadOnly = True
        Me.Frame8.Controls.Add(Me._Text2_25)
        Me.Label32.SetBounds(8, 107, 130, 20)
        Me.Label32.Text = "Eb, т/м2:"
        Me.Frame8.Controls.Add(Me.Label32)
        Me._Text2_32.SetBounds(140, 104, 168, 20)
        Me._Text2_32.ReadOnly = True
        Me.Frame8.Controls.Add(Me._Text2_32)
        Me.Label33.SetBounds(8, 135, 130, 20)
        Me.Label33.Text = "Rb,ser, т/м2:"
        Me.Frame8.Controls.Add(Me.Label33)
        Me._Text2_33.SetBounds(140, 132, 168, 20)
        Me._Text2_33.ReadOnly = True
        Me.Frame8.Controls.Add(Me._Text2_33)
        Me.Label34.SetBounds(8, 163, 130, 20)
        Me.Label34.Text = "Rbt,ser, т/м2:"
        Me.Frame8.Controls.Add(Me.Label34)
        Me._Text2_34.SetBounds(140, 160, 168, 20)
        Me._Text2_34.ReadOnly = True
        Me.Frame8.Controls.Add(Me._Text2_34)
        Me.txtKey.SetBounds(8, 20, 40, 20)
        Me.txtKey.Visible = False
        Me.Frame8.Controls.Add(Me.txtKey)
        Me.Label13.SetBounds(316, 394, 150, 20)
        Me.Label13.Text = "Шаг элементов, мм:"
        Me.Frame1.Controls.Add(Me.Label13)
        Me.TextBox7.SetBounds(470, 391, 90, 20)
        Me.TextBox7.Text = "1000"
        Me.Frame1.Controls.Add(Me.TextBox7)
        Me.Check2.SetBounds(316, 420, 120, 22)
        Me.Check2.Text = "Отчет"
        Me.Check2.Checked = True
        Me.Frame1.Controls.Add(Me.Check2)
        Me.Button4.SetBounds(316, 450, 240, 30)
        Me.Button4.Text = "Расчет армирования сваи"
        Me.Frame1.Controls.Add(Me.Button4)
        Me.GroupBox6.SetBounds(6, 6, 300, 120)
        Me.GroupBox6.Text = "Сортамент"
        Me.TabPage3.Controls.Add(Me.GroupBox6)
        Me.Button6.SetBounds(8, 20, 90, 26)
        Me.Button6.Text = "Трубы..."
        Me.GroupBox6.Controls.Add(Me.Button6)
        Me.Button7.SetBounds(104, 20, 90, 26)
        Me.Button7.Text = "Шпунт"
        Me.GroupBox6.Controls.Add(Me.Button7)
        Me.Button9.SetBounds(200, 20, 90, 26)
        Me.Button9.Text = "Трубошпунт"
        Me.GroupBox6.Controls.Add(Me.Button9)
        Me.Label15.SetBounds(8, 56, 284, 20)
        Me.Label15.Text = ""
        Me.GroupBox6.Controls.Add(Me.Label15)
        Me.Label16.SetBounds(8, 82, 284, 20)
        Me.Label16.Text = ""
        Me.GroupBox6.Controls.Add(Me.Label16)
        Me.GroupBox7.SetBounds(312, 6, 672, 330)
        Me.GroupBox7.Text = ""
        Me.TabPage3.Controls.Add(Me.GroupBox7)
        Me.DBGrid2.SetBounds(6, 18, 660, 306)
        Me.DBGrid2.Visible = False
        Me.DBGrid2.ReadOnly = True
        Me.GroupBox7.Controls.Add(Me.DBGrid2)
        Me.Command9.SetBounds(600, 0, 20, 20)
        Me.Command9.Visible = False
        Me.GroupBox7.Controls.Add(Me.Command9)
        Me.Command8.SetBounds(620, 0, 20, 20)
        Me.Command8.Visible = False
        Me.GroupBox7.Controls.Add(Me.Command8)
        Me._Text2_0.SetBounds(560, 0, 20, 20)
        Me._Text2_0.Visible = False
        Me.GroupBox7.Controls.Add(Me._Text2_0)
        Me.TextBox8.SetBounds(540, 0, 20, 20)
        Me.TextBox8.Visible = False
        Me.GroupBox7.Controls.Add(Me.TextBox8)
        Me.lblValue.SetBounds(520, 0, 20, 20)
        Me.lblValue.Visible = False
        Me.GroupBox7.Controls.Add(Me.lblValue)
        Me.TextBox9.SetBounds(500, 0, 20, 20)
        Me.TextBox9.Visible = False
        Me.GroupBox7.Controls.Add(Me.TextBox9)
        Me.Label26.SetBounds(10, 138, 120, 20)
        Me.Label26.Text = "Сталь:"
        Me.TabPage3.Controls.Add(Me.Label26)
        Me.ComboBox1.SetBounds(135, 135, 165, 21)
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Items.AddRange(New Object() {"С235", "С245", "С255", "С345", "Задать Ry, Rs"})
        Me.TabPage3.Controls.Add(Me.ComboBox1)
        Me.Label20.SetBounds(10, 166, 120, 20)
        Me.Label20.Text = "Yc:"
        Me.TabPage3.Controls.Add(Me.Label20)
        Me.TextBox13.SetBounds(135, 163, 80, 20)
        Me.TextBox13.Text = "1"
        Me.TabPage3.Controls.Add(Me.TextBox13)
        Me.Label25.SetBounds(10, 194, 120, 20)
        Me.Label25.Text = "Ym:"
        Me.TabPage3.Controls.Add(Me.Label25)
        Me.TextBox16.SetBounds(135, 191, 80, 20)
        Me.TextBox16.Text = "1.025"
        Me.TabPage3.Controls.Add(Me.TextBox16)
        Me.Label21.SetBounds(10, 222, 120, 20)
        Me.Label21.Text = "Ry, т/м2:"
        Me.Label21.Visible = False
        Me.TabPage3.Controls.Add(Me.Label21)
        Me.TextBox14.SetBounds(135, 219, 80, 20)
        Me.TextBox14.Visible = False
        Me.TabPage3.Controls.Add(Me.TextBox14)
        Me.Label24.SetBounds(10, 250, 120, 20)
        Me.Label24.Text = "Rs, т/м2:"
        Me.Label24.Visible = False
        Me.TabPage3.Controls.Add(Me.Label24)
        Me.TextBox15.SetBounds(135, 247, 80, 20)
        Me.TextBox15.Visible = False
        Me.TabPage3.Controls.Add(Me.TextBox15)
        Me.Label17.SetBounds(10, 278, 120, 20)
        Me.Label17.Text = "Шаг, мм:"
        Me.Label17.Visible = False
        Me.TabPage3.Controls.Add(Me.Label17)
        Me.TextBox10.SetBounds(135, 275, 80, 20)
        Me.TextBox10.Visible = False
        Me.TabPage3.Controls.Add(Me.TextBox10)
        Me.CheckBox6.SetBounds(220, 275, 150, 22)
        Me.CheckBox6.Text = "= диаметру"
        Me.CheckBox6.Visible = False
        Me.TabPage3.Controls.Add(Me.CheckBox6)
        Me.RadioButton6.SetBounds(10, 306, 140, 22)
        Me.RadioButton6.Text = "Проверка"
        Me.RadioButton6.Checked = True
        Me.TabPage3.Controls.Add(Me.RadioButton6)
        Me.RadioButton7.SetBounds(155, 306, 140, 22)
        Me.RadioButton7.Text = "Подбор"
        Me.TabPage3.Controls.Add(Me.RadioButton7)
        Me.CheckBox5.SetBounds(10, 332, 120, 22)
        Me.CheckBox5.Text = "Отчет"
        Me.CheckBox5.Checked = True
        Me.TabPage3.Controls.Add(Me.CheckBox5)
        Me.Button8.SetBounds(135, 330, 120, 28)
        Me.Button8.Text = "Расчет"
        Me.Button8.Enabled = False
        Me.TabPage3.Controls.Add(Me.Button8)
        Me.pb1.SetBounds(312, 342, 672, 20)
        Me.pb1.Visible = False
        Me.TabPage3.Controls.Add(Me.pb1)
        Me.GroupBox8.SetBounds(6, 370, 300, 110)
        Me.GroupBox8.Text = "Результаты"
        Me.TabPage3.Controls.Add(Me.GroupBox8)
        Me.Label19.SetBounds(8, 23, 60, 20)
        Me.Label19.Text = "М:"
        Me.GroupBox8.Controls.Add(Me.Label19)
        Me.TextBox12.SetBounds(70, 20, 220, 20)
        Me.TextBox12.Text = "---"
        Me.TextBox12.ReadOnly = True
        Me.GroupBox8.Controls.Add(Me.TextBox12)
        Me.Label18.SetBounds(8, 51, 60, 20)
        Me.Label18.Text = "Q:"
        Me.GroupBox8.Controls.Add(Me.Label18)
        Me.TextBox11.SetBounds(70, 48, 220, 20)
        Me.TextBox11.Text = "---"
        Me.TextBox11.ReadOnly = True
        Me.GroupBox8.Controls.Add(Me.TextBox11)
        Me.Label27.SetBounds(8, 79, 60, 20)
        Me.Label27.Text = "Ред:"
        Me.GroupBox8.Controls.Add(Me.Label27)
        Me.TextBox17.SetBounds(70, 76, 220, 20)
        Me.TextBox17.Text = "---"
        Me.TextBox17.ReadOnly = True
        Me.GroupBox8.Controls.Add(Me.TextBox17)
        Me.Column1.HeaderText = "ИГЭ"
        Me.Column1.Width = 50
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.HeaderText = "h, мм"
        Me.Column2.Width = 60
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.HeaderText = "YI,т/м3"
        Me.Column3.Width = 60
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column4.HeaderText = "YII,т/м3"
        Me.Column4.Width = 60
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column5.HeaderText = "CI,т/м2"
        Me.Column5.Width = 60
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column6.HeaderText = "CII,т/м2"
        Me.Column6.Width = 60
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column7.HeaderText = "ФI,гр."
        Me.Column7.Width = 60
        Me.Column7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column8.HeaderText = "ФII,гр."
        Me.Column8.Width = 60
        Me.Column8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column9.HeaderText = "Pp,т/м2"
        Me.Column9.Width = 60
        Me.Column9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column9.ReadOnly = True
        Me.Column10.HeaderText = "Pa(I),т/м2"
        Me.Column10.Width = 60
        Me.Column10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column10.ReadOnly = True
        Me.Column12.HeaderText = "Pa(II),т/м2"
        Me.Column12.Width = 60
        Me.Column12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column12.ReadOnly = True
        Me.dgv1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9, Me.Column10, Me.Column12})
        Me.dgv1.AllowUserToAddRows = False
        Me.dgv1.RowHeadersWidth = 30
        Me.DBGrid2.AllowUserToAddRows = False
        Me.Timer1.Interval = 1000
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.ClientSize = New System.Drawing.Size(1000, 680)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Расчет крепи"
        Me.Name = "grunt"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
