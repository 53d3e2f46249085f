<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Form3
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Mono drops R1's formatting, and fails on a second showing, when its handle is made after
        ' the text: it is made here, before any text goes in.
        Dim hR1 As IntPtr = R1.Handle
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents R1 As System.Windows.Forms.RichTextBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents o As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents sohr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents f As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents shr8 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents shr9 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents shr10 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents shr11 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents shr12 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents shr14 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents shr1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m_stena As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents s1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents s3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents s4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents s5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m_armirovanie As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form3))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.R1 = New System.Windows.Forms.RichTextBox()
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.f = New System.Windows.Forms.ToolStripMenuItem()
        Me.o = New System.Windows.Forms.ToolStripMenuItem()
        Me.sohr = New System.Windows.Forms.ToolStripMenuItem()
        Me.shr1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.shr8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.shr9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.shr10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.shr11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.shr12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.shr14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_stena = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_armirovanie = New System.Windows.Forms.ToolStripMenuItem()
        Me.s1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.s3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.s4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.s5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_raschet_krepi = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_krep = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_kr_jb = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_sv_ndm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_stal = New System.Windows.Forms.ToolStripMenuItem()
        Me.Frame1.SuspendLayout()
        Me.MainMenu1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.R1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(12, 27)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(853, 580)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Результаты"
        '
        'R1
        '
        Me.R1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R1.Location = New System.Drawing.Point(12, 18)
        Me.R1.Name = "R1"
        Me.R1.Size = New System.Drawing.Size(829, 550)
        Me.R1.TabIndex = 1
        Me.R1.Text = ""
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.f, Me.shr1, Me.m_stena, Me.m_armirovanie, Me.m_raschet_krepi})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(876, 24)
        Me.MainMenu1.TabIndex = 1
        '
        'f
        '
        Me.f.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.o, Me.sohr})
        Me.f.Name = "f"
        Me.f.Size = New System.Drawing.Size(49, 20)
        Me.f.Text = "Файл"
        '
        'o
        '
        Me.o.Name = "o"
        Me.o.Size = New System.Drawing.Size(259, 22)
        Me.o.Text = "Открыть отчет системой (*.rtf)"
        '
        'sohr
        '
        Me.sohr.Name = "sohr"
        Me.sohr.Size = New System.Drawing.Size(259, 22)
        Me.sohr.Text = "Сохранить отчет"
        '
        'shr1
        '
        Me.shr1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.shr8, Me.shr9, Me.shr10, Me.shr11, Me.shr12, Me.shr14})
        Me.shr1.Name = "shr1"
        Me.shr1.Size = New System.Drawing.Size(63, 20)
        Me.shr1.Text = "Шрифт"
        '
        'shr8
        '
        Me.shr8.Name = "shr8"
        Me.shr8.Size = New System.Drawing.Size(139, 22)
        Me.shr8.Text = "08 (высота)"
        '
        'shr9
        '
        Me.shr9.Name = "shr9"
        Me.shr9.Size = New System.Drawing.Size(139, 22)
        Me.shr9.Text = "09 (высота)"
        '
        'shr10
        '
        Me.shr10.Checked = True
        Me.shr10.CheckState = System.Windows.Forms.CheckState.Checked
        Me.shr10.Name = "shr10"
        Me.shr10.Size = New System.Drawing.Size(139, 22)
        Me.shr10.Text = "10 (высота)"
        '
        'shr11
        '
        Me.shr11.Name = "shr11"
        Me.shr11.Size = New System.Drawing.Size(139, 22)
        Me.shr11.Text = "11 (высота)"
        '
        'shr12
        '
        Me.shr12.Name = "shr12"
        Me.shr12.Size = New System.Drawing.Size(139, 22)
        Me.shr12.Text = "12 (высота)"
        '
        'shr14
        '
        Me.shr14.Name = "shr14"
        Me.shr14.Size = New System.Drawing.Size(139, 22)
        Me.shr14.Text = "14 (высота)"
        '
        'm_stena
        '
        Me.m_stena.Name = "m_stena"
        Me.m_stena.Size = New System.Drawing.Size(99, 20)
        Me.m_stena.Text = "Расчет стены"
        '
        'm_armirovanie
        '
        Me.m_armirovanie.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.s1, Me.s3, Me.s4, Me.s5})
        Me.m_armirovanie.Name = "m_armirovanie"
        Me.m_armirovanie.Size = New System.Drawing.Size(95, 20)
        Me.m_armirovanie.Text = "Армирование"
        '
        's1
        '
        Me.s1.Name = "s1"
        Me.s1.Size = New System.Drawing.Size(251, 22)
        Me.s1.Text = "Армирование стены (сетка S2)"
        '
        's3
        '
        Me.s3.Name = "s3"
        Me.s3.Size = New System.Drawing.Size(251, 22)
        Me.s3.Text = "Армирование плиты (сетка S3)"
        '
        's4
        '
        Me.s4.Name = "s4"
        Me.s4.Size = New System.Drawing.Size(251, 22)
        Me.s4.Text = "Армирование плиты (сетка S4)"
        '
        's5
        '
        Me.s5.Name = "s5"
        Me.s5.Size = New System.Drawing.Size(251, 22)
        Me.s5.Text = "Армирование зуба (сетка S5)"
        '
        'm_raschet_krepi
        '
        Me.m_raschet_krepi.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_krep, Me.ToolStripSeparator1, Me.m_kr_jb, Me.ToolStripSeparator3, Me.m_sv_ndm, Me.ToolStripSeparator2, Me.m_stal})
        Me.m_raschet_krepi.Name = "m_raschet_krepi"
        Me.m_raschet_krepi.Size = New System.Drawing.Size(96, 20)
        Me.m_raschet_krepi.Text = "Расчет крепи"
        '
        'm_krep
        '
        Me.m_krep.Name = "m_krep"
        Me.m_krep.Size = New System.Drawing.Size(243, 22)
        Me.m_krep.Text = "Расчет заделки"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(240, 6)
        '
        'm_kr_jb
        '
        Me.m_kr_jb.Name = "m_kr_jb"
        Me.m_kr_jb.Size = New System.Drawing.Size(243, 22)
        Me.m_kr_jb.Text = "Расчет ж/б элемента"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(240, 6)
        '
        'm_sv_ndm
        '
        Me.m_sv_ndm.Name = "m_sv_ndm"
        Me.m_sv_ndm.Size = New System.Drawing.Size(243, 22)
        Me.m_sv_ndm.Text = "Расчет ж/б элемента по НДМ"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(240, 6)
        '
        'm_stal
        '
        Me.m_stal.Name = "m_stal"
        Me.m_stal.Size = New System.Drawing.Size(243, 22)
        Me.m_stal.Text = "Расчем стального элемента"
        '
        'Form3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(876, 616)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(10, 36)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form3"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Отчет"
        Me.Frame1.ResumeLayout(False)
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
    Public WithEvents m_raschet_krepi As ToolStripMenuItem
    Public WithEvents m_kr_jb As ToolStripMenuItem
    Public WithEvents ToolStripSeparator3 As ToolStripSeparator
    Public WithEvents m_sv_ndm As ToolStripMenuItem
    Friend WithEvents m_krep As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents m_stal As ToolStripMenuItem
End Class
