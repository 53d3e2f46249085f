Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>Shows Frame11: the long-term fractions of the loads and the utilisation factors.</summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        Frame2.Visible = False
        Frame11.Visible = True
    End Sub

    Private Sub Command11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.Click
        MsgBox("Уровень УГВ должен находиться на границе слоев. Объемный вес грунтовых элментов ниже УГВ следует задвать с учетом взвешивающего действия воды.", _
                              MsgBoxStyle.Exclamation, "Уровень УГВ")
    End Sub

    ''' <summary>
    ''' Sets the folders, the report's line break and the tables raschet reads, runs the start-up
    ''' check yyy and the countdown's start, and last lets the handlers act (IsInitializing).
    ''' </summary>
    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i, j As Short
        ' Work folder under the user's profile (files, reports, keys, the lock zag); program folder.
        stempdir = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & IO.Path.DirectorySeparatorChar & "wall"
        stempdir_ = stempdir & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(stempdir)
        stempdir_common = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & IO.Path.DirectorySeparatorChar & "wall" & IO.Path.DirectorySeparatorChar
        sdir_ = My.Application.Info.DirectoryPath & IO.Path.DirectorySeparatorChar
        Text1(0).Text = stempdir_
        s13 = vbCrLf

        ' Table 5.8 of SP 22.13330.2016: α by ξ = 2z/b (rows, fs = 0 to 12 by 0.4) and η = l/b
        ' (columns, fn; the last one the strip, η >= 10).
        Dim sa() As String = {
            "1 1 1 1 1 1 1",
            "0.960 0.972 0.975 0.976 0.977 0.977 0.977",
            "0.800 0.848 0.866 0.876 0.879 0.881 0.881",
            "0.606 0.682 0.717 0.739 0.749 0.754 0.755",
            "0.449 0.532 0.578 0.612 0.629 0.639 0.642",
            "0.336 0.414 0.463 0.505 0.530 0.545 0.550",
            "0.257 0.325 0.374 0.419 0.449 0.470 0.477",
            "0.201 0.260 0.304 0.349 0.383 0.410 0.420",
            "0.160 0.210 0.251 0.294 0.329 0.360 0.374",
            "0.131 0.173 0.209 0.250 0.285 0.319 0.337",
            "0.108 0.145 0.176 0.214 0.248 0.285 0.306",
            "0.091 0.123 0.150 0.185 0.218 0.255 0.280",
            "0.077 0.105 0.130 0.161 0.192 0.230 0.258",
            "0.067 0.091 0.113 0.141 0.170 0.208 0.239",
            "0.058 0.079 0.099 0.124 0.152 0.189 0.223",
            "0.051 0.070 0.087 0.110 0.136 0.173 0.208",
            "0.045 0.062 0.077 0.099 0.122 0.158 0.196",
            "0.040 0.055 0.069 0.088 0.110 0.145 0.185",
            "0.036 0.049 0.062 0.080 0.100 0.133 0.175",
            "0.032 0.044 0.056 0.072 0.091 0.123 0.166",
            "0.029 0.040 0.051 0.066 0.084 0.113 0.158",
            "0.026 0.037 0.046 0.060 0.077 0.105 0.150",
            "0.024 0.033 0.042 0.055 0.071 0.098 0.143",
            "0.022 0.031 0.039 0.051 0.065 0.091 0.137",
            "0.020 0.028 0.036 0.047 0.060 0.085 0.132",
            "0.019 0.026 0.033 0.043 0.056 0.079 0.126",
            "0.017 0.024 0.031 0.040 0.052 0.074 0.122",
            "0.016 0.022 0.029 0.037 0.049 0.069 0.117",
            "0.015 0.021 0.027 0.035 0.045 0.065 0.113",
            "0.014 0.020 0.025 0.033 0.042 0.061 0.109",
            "0.013 0.018 0.023 0.031 0.040 0.058 0.106"}
        fn(1) = 1 : fn(2) = 1.4 : fn(3) = 1.8 : fn(4) = 2.4 : fn(5) = 3.2 : fn(6) = 5 : fn(7) = 10
        For i = 1 To 31
            fs(i) = (i - 1) * 0.4
            For j = 1 To 7
                fa(i, j) = Val(Split(sa(i - 1))(j - 1))
            Next j
        Next i

        ' Bearing capacity factors Nγ, Nq, Nc by φ (rows 0, 5, 10, 15, 16 ... 30 degrees) and the
        ' load's inclination δ (columns 0, 5 ... 30 degrees); -1 where δ > φ has no value. Nq and Nc
        ' are the limit-equilibrium values Nq = (1 + sinφ·cos(Δ+δ)) / (1 - sinφ) · e^((π-Δ-δ)·tgφ),
        ' sinΔ = sinδ / sinφ, Nc = (Nq - 1)·ctgφ; Nγ of the 1-degree rows is interpolated linearly
        ' between the 5-degree rows, as the code of practice does for intermediate φ.
        Dim sy() As String = {
            "0.00 -1 -1 -1 -1 -1 -1",
            "0.20 0.05 -1 -1 -1 -1 -1",
            "0.60 0.42 0.12 -1 -1 -1 -1",
            "1.35 1.02 0.61 0.21 -1 -1 -1",
            "1.66 1.25 0.78 0.33 -1 -1 -1",
            "1.96 1.48 0.95 0.45 -1 -1 -1",
            "2.27 1.72 1.13 0.58 -1 -1 -1",
            "2.57 1.95 1.30 0.70 -1 -1 -1",
            "2.88 2.18 1.47 0.82 0.36 -1 -1",
            "3.48 2.64 1.81 1.06 0.50 -1 -1",
            "4.08 3.11 2.15 1.30 0.63 -1 -1",
            "4.67 3.57 2.50 1.55 0.77 -1 -1",
            "5.27 4.04 2.84 1.79 0.90 -1 -1",
            "5.87 4.50 3.18 2.03 1.04 0.41 -1",
            "7.17 5.49 3.89 2.51 1.36 0.58 -1",
            "8.48 6.47 4.60 2.99 1.68 0.76 -1",
            "9.78 7.46 5.30 3.48 1.99 0.93 -1",
            "11.09 8.44 6.01 3.96 2.31 1.11 -1",
            "12.39 9.43 6.72 4.44 2.63 1.28 0.56"}
        Dim sq() As String = {
            "1.00 -1 -1 -1 -1 -1 -1",
            "1.57 1.24 -1 -1 -1 -1 -1",
            "2.47 2.16 1.50 -1 -1 -1 -1",
            "3.94 3.45 2.84 1.79 -1 -1 -1",
            "4.34 3.79 3.14 2.28 -1 -1 -1",
            "4.77 4.16 3.46 2.60 -1 -1 -1",
            "5.26 4.58 3.82 2.93 -1 -1 -1",
            "5.80 5.04 4.21 3.27 -1 -1 -1",
            "6.40 5.56 4.65 3.64 2.09 -1 -1",
            "7.07 6.13 5.13 4.05 2.75 -1 -1",
            "7.82 6.77 5.66 4.49 3.19 -1 -1",
            "8.66 7.48 6.25 4.98 3.62 -1 -1",
            "9.60 8.28 6.91 5.52 4.08 -1 -1",
            "10.66 9.17 7.65 6.13 4.58 2.41 -1",
            "11.85 10.17 8.48 6.80 5.12 3.27 -1",
            "13.20 11.30 9.40 7.54 5.72 3.84 -1",
            "14.72 12.57 10.44 8.38 6.39 4.41 -1",
            "16.44 14.01 11.62 9.32 7.13 5.01 -1",
            "18.40 15.63 12.94 10.37 7.96 5.67 2.75"}
        Dim sc() As String = {
            "5.14 -1 -1 -1 -1 -1 -1",
            "6.49 2.72 -1 -1 -1 -1 -1",
            "8.34 6.57 2.84 -1 -1 -1 -1",
            "10.98 9.13 6.88 2.94 -1 -1 -1",
            "11.63 9.72 7.46 4.45 -1 -1 -1",
            "12.34 10.35 8.06 5.24 -1 -1 -1",
            "13.10 11.02 8.68 5.94 -1 -1 -1",
            "13.93 11.75 9.33 6.60 -1 -1 -1",
            "14.83 12.53 10.01 7.27 3.00 -1 -1",
            "15.81 13.37 10.75 7.94 4.57 -1 -1",
            "16.88 14.28 11.53 8.65 5.41 -1 -1",
            "18.05 15.27 12.37 9.38 6.18 -1 -1",
            "19.32 16.35 13.28 10.16 6.92 -1 -1",
            "20.72 17.53 14.26 10.99 7.68 3.03 -1",
            "22.25 18.81 15.33 11.88 8.46 4.66 -1",
            "23.94 20.22 16.49 12.84 9.27 5.57 -1",
            "25.80 21.76 17.76 13.88 10.14 6.41 -1",
            "27.86 23.47 19.15 15.00 11.06 7.24 -1",
            "30.14 25.35 20.68 16.23 12.05 8.09 3.02"}
        For i = 1 To 19
            For j = 1 To 7
                fny(i, j) = Val(Split(sy(i - 1))(j - 1))
                fnq(i, j) = Val(Split(sq(i - 1))(j - 1))
                fnc(i, j) = Val(Split(sc(i - 1))(j - 1))
            Next j
        Next i

        ' The meshes' bars start at 12 mm.
        Combo4.SelectedIndex = 1 : Combo5.SelectedIndex = 1 : Combo7.SelectedIndex = 1 : Combo8.SelectedIndex = 1 : Combo9.SelectedIndex = 1 : Combo10.SelectedIndex = 1
        obnov()
        yyy()
        ttime = TimeOfDay
        dott = 5
        IsInitializing = True
    End Sub

    ''' <summary>
    ''' Re-applies Check3's layout and values each time the window is activated, keeping Combo3's
    ''' choice and the texts it set (grunt_Activated is its twin).
    ''' </summary>
    Private Sub Form1_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        Dim ndx_combo3 As Short
        Dim t_povrsinaz As String
        Dim t_povrsina As String
        ndx_combo3 = Combo3.SelectedIndex
        t_povrsinaz = t1(6).Text
        t_povrsina = Text21.Text

        If Check3.Checked = True Then
            Check3.Checked = False
            Check3.Checked = True
        Else
            Check3.Checked = True
            Check3.Checked = False
        End If
        bcmb3 = True
        Combo3.SelectedIndex = ndx_combo3
        bcmb3 = False

        t1(6).Text = t_povrsinaz
        Text21.Text = t_povrsina
    End Sub

    ''' <summary>
    ''' grunt, Form_gr and Form_kr only hide when closed unless their Text1 reads "end": the ones
    ''' that are open are told so and closed with the program.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Application.OpenForms.OfType(Of Form_kr)().Any() Then Form_kr.Text1.Text = "end" : Form_kr.Close()
        If Application.OpenForms.OfType(Of Form_gr)().Any() Then Form_gr.Text1.Text = "end" : Form_gr.Close()
        If Application.OpenForms.OfType(Of grunt)().Any() Then grunt.Text1.Text = "end" : grunt.Close()
    End Sub
End Class
