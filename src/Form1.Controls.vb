Partial Friend Class Form1
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    ' Command11 "УГВ ?": the groundwater help text (grunt's Command11 twin).
    ''' <summary>
    ''' Declaring each control WithEvents lets handlers attach through Handles clauses. Assigning a
    ''' different control to one of these fields moves those handlers with it.
    ''' </summary>
    Public WithEvents Command11 As System.Windows.Forms.Button
    ''' <summary>
    ''' A trailing number in a name follows the pattern of control-array members, but the name alone
    ''' does not set the array index. Renaming a box neither changes nor renumbers its index.
    ''' </summary>
    Public WithEvents _t1_24 As System.Windows.Forms.TextBox
    Public WithEvents _t1_23 As System.Windows.Forms.TextBox
    ' Command9: switches Frame2 between the soil grid and the results.
    Public WithEvents Command9 As System.Windows.Forms.Button
    ''' <summary>
    ''' FileListBox and DirListBox come from the Visual Basic 6 compatibility library, so the
    ''' project must keep its reference to Microsoft.VisualBasic.Compatibility.
    ''' </summary>
    Public WithEvents File1 As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
    ' Command6: no job the code implies; hidden.
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents _Text2_0 As System.Windows.Forms.TextBox
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents _t1_20 As System.Windows.Forms.TextBox
    Public WithEvents _t1_19 As System.Windows.Forms.TextBox
    Public WithEvents Dir1 As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
    Public WithEvents _t1_16 As System.Windows.Forms.TextBox
    Public WithEvents _t1_15 As System.Windows.Forms.TextBox
    Public WithEvents _t1_14 As System.Windows.Forms.TextBox
    Public WithEvents _t1_13 As System.Windows.Forms.TextBox
    ' Command5 "Подбор": the selection of b, h, B1 and B up to t1(13)–t1(16) (Form1.Selection.vb).
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents _t1_12 As System.Windows.Forms.TextBox
    Public WithEvents _t1_11 As System.Windows.Forms.TextBox
    Public WithEvents _t1_10 As System.Windows.Forms.TextBox
    Public WithEvents _t1_9 As System.Windows.Forms.TextBox
    ' Command4 "Коэффициенты": shows Frame11, the long-term load fractions and utilisation factors.
    Public WithEvents Command4 As System.Windows.Forms.Button
    ' Command3 "Расчет": the wall check, raschet.
    Public WithEvents Command3 As System.Windows.Forms.Button
    ' Command2 "Армирование": shows the reinforcement panel Frame3.
    Public WithEvents Command2 As System.Windows.Forms.Button
    ' Command1 "Отчет": the report, shown in Form3.
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents _t1_8 As System.Windows.Forms.TextBox
    Public WithEvents _t1_7 As System.Windows.Forms.TextBox
    Public WithEvents _t1_6 As System.Windows.Forms.TextBox
    Public WithEvents _t1_5 As System.Windows.Forms.TextBox
    Public WithEvents _t1_4 As System.Windows.Forms.TextBox
    Public WithEvents _t1_3 As System.Windows.Forms.TextBox
    Public WithEvents _t1_2 As System.Windows.Forms.TextBox
    Public WithEvents _t1_1 As System.Windows.Forms.TextBox
    Public WithEvents _t1_0 As System.Windows.Forms.TextBox
    Public WithEvents Label35 As System.Windows.Forms.Label
    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents _Label3_3 As System.Windows.Forms.Label
    Public WithEvents Label42 As System.Windows.Forms.Label
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents _Label6_1 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents _Label3_0 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Image4 As System.Windows.Forms.PictureBox
    Public WithEvents Image3 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' These arrays group controls by index. Which controls belong to each array, and at which
    ''' index, is not fixed by these declarations, and adding a control to the form does not add it
    ''' to an array.
    ''' </summary>
    Public WithEvents Label3 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label6 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Text1 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
#End Region
End Class
