Imports System.Security.Principal

''' <summary>
''' The program's globals, shared by Form1, grunt and the drawing and report forms.
''' </summary>
Module Module1
    ' Folders: work folder and program folder end with the path separator; stempdir is the work
    ' folder without it; stempdir_common holds the re-registration markers.
    Public stempdir_, stempdir, stempdir_common, sdir_ As String

    ' Groundwater case 0..3 and the mode of raschet: 0 normal, 1 save Form1's inputs to kr$$$.temp,
    ' 2 restore them, 3 the wall check for the supports form grunt.
    Public ib_ugv, i_krepy As Short
    Public b_err As Boolean
    Public derr_grunt As Double

    ' Angle E and the slip-plane angles of groups I and II, radians (for the drawings).
    Public deeg, deegs1, deegs2 As Double
    ' Ya1, Ya2, Yb1, Yb2 in mm; the same for grunt's wall.
    Public dyas, dyas_, dybs, dybs_ As Double
    Public dyas_kr, dyas_kr_, dybs_kr, dybs_kr_ As Double
    ' Ordinates of the pressure diagrams, т/м2, groups I and II.
    Public dx1s, dx1s_, dx2s, dx2s_, dx3s, dx3s_, dx4s, dx4s_ As Double
    Public dx12s, dx12s_, dx12s_w, dx12s_w_, dx34s, dx34s_, dx34s_w, dx34s_w_ As Double
    Public nsverhu1, nsnizu1, nsverhu2, nsnizu2 As Double
    ' Base pressures Gmax, Gmin of groups I and II.
    Public dgma1, dgma1_, dgma2, dgma2_ As Double
    ' Section forces: 1-1 stem, 2-2, 3-3 heel, 4-4 tooth; "_" group II, "tr" the crack check.
    Public dm1r, dm1l, dq1r, dq1l, dm1r_, dm1l_ As Double
    Public dm2r, dq2r, dm2r_, dq2r_, dm2l, dq2l, dm2l_, dq2l_ As Double
    Public dm3l, dq3l, dm3l_, dq3l_, dm3r, dq3r, dm3r_, dq3r_ As Double
    Public dm3_3, dq3_3, dm3_3_, dq3_3_, dm3_3tr As Double
    Public dm4rr, dq4rr, dm4rr_, dq4rr_ As Double
    ' K of the АК load: Form1's and grunt's.
    Public fkk, fkk_ As Double

    ' Drawings: zoom shared by Form_gr and Form_kr, and the figure request 1..4 of the report (0 idle).
    Public fsc_corr As Single = 1
    Public i_gra As Short

    ' grunt: embedment below the pit bottom and the extra length drawn below it, mm; angle of the
    ' first bar, degrees; b_st while Command3 runs for Button8/Button4, b_kr when it failed;
    ' b_kluch, the key menu's state when grunt opened.
    Public ihz_public, ihz_public_ As Integer
    Public nugol As Single
    Public b_st, b_kr, b_kluch As Boolean

    ' Catalogue: the chooser's captions, the chosen group and row (-1 none), and its query.
    Public sifr(7) As String
    Public ifr As Short
    Public ifr_row As Short = -1
    Public data2_RecordSource As String = ""

    ' Licence: fingerprint shadows and markers, the internet key, the reminder, the outgoing key.
    Public sys11, sys22, sys33, sys44, sys999, syscheck As String
    Public dsys44, dsys55, dsys66, dsys77, dsysss As Double
    Public skey, skey1, s_os, s11sys, s11sys1 As String
    Public b_licenz_napomin, b_licenz_napomin1 As Boolean
    Public d_licenz_napomin As Date
    Public b_admin, b_key As Boolean
    Public s_s55_ As String
    Public spassmail, spassmail1 As String
    ' The agreement is accepted unless declined.
    Public b_sogla As Boolean = True

    ' Proxy settings.
    Public b_proxy As Boolean
    Public s_proxy_adress, s_proxy_port, s_proxy_logo, s_proxy_pass As String

    ' Update check: keyhttp's state (1 list fetched, 2 failed, 4 fetch version s_newver).
    Public i_keyform As Short
    Public s_newver As String

    ''' <summary>True when the program runs with administrator rights.</summary>
    Public Function IsAdministrator() As Boolean
        Return New WindowsPrincipal(WindowsIdentity.GetCurrent()).IsInRole(WindowsBuiltInRole.Administrator)
    End Function

    ''' <summary>Re-applies the report's emphasis in Form3.R1.</summary>
    Public Sub redss()
        ' Line by line: the title "{...}" bold, headings "*** ... ***" bold blue, sub-headings
        ' "<<< ... >>>" bold underlined, figure and table captions underlined, lines with "!"
        ' (failed checks) bold red. The text and the font size stay as they are.
        Dim s As String = Form3.R1.Text
        Dim p, q As Integer
        Dim l As String
        Dim st As FontStyle
        Dim c As Color
        Do While p < Len(s)
            q = InStr(p + 1, s, vbLf)
            If q = 0 Then q = Len(s) + 1
            l = Trim(Mid(s, p + 1, q - p - 1))
            st = FontStyle.Regular : c = Color.Black
            If l.StartsWith("{") Then st = FontStyle.Bold
            If l.StartsWith("***") Then st = FontStyle.Bold : c = Color.Blue
            If l.StartsWith("<<<") Then st = FontStyle.Bold Or FontStyle.Underline
            If l.StartsWith("Рис") Or l.StartsWith("Таблица") Then st = FontStyle.Underline
            If InStr(l, "!") > 0 Then st = FontStyle.Bold : c = Color.Red
            If st <> FontStyle.Regular Then
                Form3.R1.Select(p, q - p - 1)
                Form3.R1.SelectionFont = New Font(Form3.R1.Font, st)
                Form3.R1.SelectionColor = c
            End If
            p = q
        Loop
    End Sub
End Module
