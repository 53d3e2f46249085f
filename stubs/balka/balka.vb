' Stand-in for balka.exe, the outside reinforcement module (a Windows program that can't be had
' here). Form1's Command8 starts it as "balka.exe wall|<work folder>", grunt's Button4 as
' "balka.exe svaya_kr|<work folder>"; it reads <work folder>1.rms in the layout of its caller and
' writes <work folder>1.rmo in the layout that caller's Timer1 reads (Form1.ReinforcementResult.vb,
' grunt.ResultsAndCatalogue.vb).
' Each section is computed from its own input by the basic formulas of СП 63.13330 (rectangular
' stress block, no compression reinforcement), units kgf and cm:
' - wall meshes S1..S5: a rectangular section b × h (b, h in m, cover a in cm): αm = M/(Rb·b·h0²),
'   ξR = 0.8/(1 + Rs/(Es·0.0035)), αR = ξR(1 - ξR/2); αm < αR gives ξ = 1 - √(1 - 2αm) and the
'   required tension area As = Rb·b·ξ·h0/Rs; utilisation M/(αR·Rb·b·h0²); shear capacity of the
'   concrete without stirrups Qb = 0.5·Rbt·b·h0 (its least value for any crack length).
' - pile: the circular section of diameter D with its bars spread evenly over the circle of
'   radius D/2 - a (the layout asks for at least 7 bars): equilibrium of the concrete segment at
'   Rb and the bars at ±Rs gives Mu; utilisation M/Mu, required total area from Mu(As) = M;
'   shear as above on the square of equal area, stirrups (one hoop: 2 legs) Qsw = 0.75·Rsw·Asw/s·h0
'   (grunt's diameters, cover a and stirrup step s in mm).
' - cracks, when the caller asks (Form1: header line 8 "#TRUE#"; grunt: its first line "#TRUE#"):
'   M(II) = M/k1 (k1 = M(I)/M(II)), M(long) = k2·M(II); Mcrc = Rbt,ser·Wpl with Wpl = 1.3·W (W of
'   the rectangle b·h²/6, of the pile's circle πD³/32); M(II) <= Mcrc gives "М < Mcrc"; else
'   σs = M(II)/(zs·As), zs = 0.8·h0, As the tension steel (the required area of a mesh, the
'   pile's bars on the tension side), σs > Rs,ser gives "Rs,ser < Gs"; else the widths
'   acrc = φ1·φ2·φ3·ψs·σs/Es·ls, φ2 = 0.5, φ3 = 1, ψs = 1 - 0.8·Mcrc/M, ls = 0.5·Abt/As·ds within
'   10ds..40ds and 10..40 cm (Abt half the section): long-lasting acrc(M(long), φ1 = 1.4), short
'   acrc(M(II), 1) - acrc(M(long), 1) + the long-lasting one, each answered as its share of the
'   caller's limit (short: m_shirina_nepr, long: m_shirina_prod) after "Acrc:". The bar diameter ds of a mesh
'   is its combo's index (idxA) in the list 10..40 mm.
' Answered plainly: no axial force in the wall (N ratio 0); fields the readers skip carry the
' section's own intermediate figures. The reports Form3 loads (sys$$$s2..s5.rrr for meshes
' S2..S5, sysvamax.rrr for the pile) are the same texts as RTF.
Imports System.Math

Module balka
    Const Es As Double = 2040000  ' кгс/см2 (200 000 МПа)
    ' The bar diameters of Form1's mesh combos (Combo4/5/7/8/9/10), mm.
    ReadOnly Diameters() As Double = {10, 12, 14, 16, 18, 20, 22, 25, 28, 32, 36, 40}

    Sub Main(ByVal args() As String)
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        Dim p() As String = String.Join(" ", args).Split("|"c)
        Dim f As List(Of String) = Fields(p(1) & "1.rms")
        Dim o As New List(Of Object)
        If p(0) = "wall" Then
            ' The header's length depends on the seismicity items, so the five 14-line section
            ' blocks are taken from the end; meshes S1 and S2 carry an N ratio.
            For m As Integer = 1 To 5
                Dim r As List(Of Object) = Mesh(f, f.Count - 84 + 14 * m, m <= 2)
                o.AddRange(r)
                If m > 1 Then Rtf(p(1) & "sys$$$s" & m & ".rrr", r(2))
            Next
        Else
            Dim t As String = ""
            o.AddRange(Pile(f, t))
            Rtf(p(1) & "sysvamax.rrr", t)
        End If
        ' The answer is written under another name and then renamed, so the reader never meets a
        ' half-written 1.rmo.
        FileOpen(1, p(1) & "1.rm$", OpenMode.Output)
        For Each x As Object In o
            WriteLine(1, x)
        Next
        FileClose(1)
        IO.File.Delete(p(1) & "1.rmo")
        IO.File.Move(p(1) & "1.rm$", p(1) & "1.rmo")
    End Sub

    ' The fields of a file written by Write #: quoted texts (may hold commas and line ends) or bare
    ' values, separated by commas or line ends.
    Function Fields(ByVal path As String) As List(Of String)
        Dim t As String = IO.File.ReadAllText(path, Text.Encoding.Default)
        Dim f As New List(Of String)
        Dim i As Integer = 0, j As Integer
        Do While i < t.Length
            If t(i) = """"c Then
                j = t.IndexOf(""""c, i + 1)
                f.Add(t.Substring(i + 1, j - i - 1))
                j += 1
            Else
                j = t.IndexOfAny({","c, ControlChars.Cr, ControlChars.Lf}, i)
                If j < 0 Then j = t.Length
                f.Add(t.Substring(i, j - i).Trim())
            End If
            If j < t.Length AndAlso t(j) = ","c Then j += 1
            Do While j < t.Length AndAlso (t(j) = ControlChars.Cr Or t(j) = ControlChars.Lf)
                j += 1
            Loop
            i = j
        Loop
        Return f
    End Function

    Sub Rtf(ByVal path As String, ByVal t As String)
        Dim sb As New Text.StringBuilder("{\rtf1\ansi\deff0{\fonttbl{\f0 Courier New;}}\f0\fs20 ")
        For Each c As Char In t.Replace(vbCr, "")
            If c = vbLf Then
                sb.Append("\par ")
            ElseIf AscW(c) > 127 Or "\{}".Contains(c) Then
                sb.Append("\u" & AscW(c) & "?")
            Else
                sb.Append(c)
            End If
        Next
        IO.File.WriteAllText(path, sb.Append("}").ToString())
    End Sub

    Function V(ByVal s As String) As Double
        Return Val(Replace(s, ",", "."))
    End Function

    Function N(ByVal x As Double) As String
        Return Format(x, "0.0##")
    End Function

    ' One wall mesh: As, μ, report, Qb ratio, Qa, two crack fields, M and Mult, (N ratio).
    Function Mesh(ByVal f As List(Of String), ByVal k As Integer, ByVal withN As Boolean) As List(Of Object)
        ' Header lines j = 5.. are at f.Count - 85 + j, before the five blocks.
        Dim c() As String = {"---", "---"}, asked As Boolean = f(f.Count - 77) = "#TRUE#"
        Dim lim1 As Double = V(f(f.Count - 80)), lim2 As Double = V(f(f.Count - 79))
        Dim Rsser As Double = V(f(f.Count - 74)), Rbtser As Double = V(f(f.Count - 72))
        Dim M As Double = V(f(k + 2)), Q As Double = V(f(k + 3)), Rs As Double = V(f(k + 4))
        Dim a As Double = V(f(k + 5)), Rb As Double = V(f(k + 6)), Rbt As Double = V(f(k + 7))
        Dim h As Double = V(f(k + 8)) * 100, b As Double = V(f(k + 9)) * 100, h0 As Double = h - a
        Dim xiR As Double = 0.8 / (1 + Rs / (Es * 0.0035)), aR As Double = xiR * (1 - xiR / 2)
        Dim Mult As Double = aR * Rb * b * h0 ^ 2, Qb As Double = 0.5 * Rbt * b * h0
        Dim t As String = "b = " & N(b) & " см, h = " & N(h) & " см, a = " & N(a) & " см, h0 = h - a = " & N(h0) & " см" & vbCrLf &
            "Rb = " & N(Rb) & " кгс/см2, Rbt = " & N(Rbt) & " кгс/см2, Rs = " & N(Rs) & " кгс/см2" & vbCrLf &
            "M = " & N(M / 100000) & " тс*м, Q = " & N(Q / 1000) & " тс" & vbCrLf
        Dim ds As Double = Diameters(Max(0, CInt(V(f(k + 12))))) / 10, k1 As Double = V(f(k)), k2 As Double = V(f(k + 1))
        Dim Wpl As Double = 1.3 * b * h ^ 2 / 6, As_ As Double = 0
        Dim r As New List(Of Object)
        If M = 0 And Q = 0 Then
            If asked Then c = Cracks(0, k1, k2, Wpl, Rbtser, Rsser, 0, 0, 0, ds, lim1, lim2, t)
            r.AddRange({"none", "", t, "Qb:0", "---", c(0), c(1), "0", "1"})
        ElseIf h0 <= 0 Or Rb <= 0 Or Rbt <= 0 Or Rs <= 0 Then
            r.AddRange({"!", "", t & "Прочность сечения не обеспечена (неверные данные сечения)" & vbCrLf, "Qb:!", "---", "---", "---", "!", "1"})
        Else
            Dim am As Double = M / (Rb * b * h0 ^ 2)
            t &= "Aм = M/(Rb*b*h0^2) = " & N(am) & ", ξR = 0.8/(1 + Rs/(Es*0.0035)) = " & N(xiR) & ", Ar = ξR*(1 - ξR/2) = " & N(aR) & vbCrLf
            Dim sA As String = "none", sMu As String = ""
            If am >= aR Then
                t &= "Aм >= Ar: нужна сжатая арматура или большее сечение" & vbCrLf & "Прочность сечения не обеспечена" & vbCrLf
                sA = "!"
            ElseIf M > 0 Then
                Dim xi As Double = 1 - Sqrt(1 - 2 * am)
                As_ = Rb * b * xi * h0 / Rs
                sA = Format(As_, "0.00")
                sMu = Format(As_ / (b * h0) * 100, "0.00#")
                t &= "ξ = 1 - (1 - 2*Aм)^0.5 = " & N(xi) & " < ξR" & vbCrLf & "Прочность сечения обеспечена" & vbCrLf &
                    "Требуемая площадь растянутой арматуры As = Rb*b*ξ*h0/Rs = " & sA & " см2 (μ = " & sMu & " %)" & vbCrLf
            End If
            If asked Then c = Cracks(M, k1, k2, Wpl, Rbtser, Rsser, 0.8 * h0, As_, b * h / 2, ds, lim1, lim2, t)
            t &= "Qb = 0.5*Rbt*b*h0 = " & N(Qb / 1000) & " тс, Q/Qb = " & N(Q / Qb) & vbCrLf
            If Not asked Then t &= "Ширина раскрытия трещин не рассчитывалась" & vbCrLf
            r.AddRange({sA, sMu, t, "Qb:" & N(Q / Qb), "---", c(0), c(1), Format(M, "0.###"), Format(Mult, "0.###")})
        End If
        If withN Then r.Add("0")
        Return r
    End Function

    ' Mu of the circular section (radius R, bars of total area As on radius rs); xi gets the
    ' share of the depth in compression.
    Function Mu(ByVal R As Double, ByVal rs As Double, ByVal As_ As Double, ByVal Rb As Double, ByVal Rs_ As Double, ByRef xi As Double) As Double
        Dim lo As Double = 0, hi As Double = PI, fc As Double, fs As Double
        For i As Integer = 1 To 60
            fc = (lo + hi) / 2
            fs = Acos(Max(-1, Min(1, R * Cos(fc) / rs)))
            If Rb * R ^ 2 * (fc - Sin(fc) * Cos(fc)) + Rs_ * As_ * (2 * fs / PI - 1) > 0 Then hi = fc Else lo = fc
        Next
        xi = (1 - Cos(fc)) / 2
        Return Rb * 2 / 3 * (R * Sin(fc)) ^ 3 + 2 * Rs_ * As_ * rs * Sin(fs) / PI
    End Function

    ' The pile: flag, M, Mu, ξ, Q, Qb, As required/given, bars, diameter, Qb and Qa ratios, two
    ' crack fields, M ratio, three skipped fields, Qa flag, stirrup legs.
    Function Pile(ByVal f As List(Of String), ByRef t As String) As List(Of Object)
        Dim T_ As Integer = f.Count
        Dim nb As Double = V(f(15)), d As Double = V(f(16)) / 10, stirrups As Boolean = V(f(26)) = 1
        Dim dw As Double = V(f(T_ - 19)) / 10, Rsw As Double = V(f(T_ - 18)), R As Double = V(f(T_ - 14)) * 50
        Dim a As Double = V(f(T_ - 12)) / 10, M As Double = V(f(T_ - 11)), Q As Double = V(f(T_ - 9)), Rs As Double = V(f(T_ - 8))
        Dim Rb As Double = V(f(T_ - 6)), Rbt As Double = V(f(T_ - 5)), sw As Double = V(f(T_ - 1)) / 10
        Dim As_ As Double = nb * PI * d ^ 2 / 4, xi As Double, x2 As Double
        Dim Mu0 As Double = Mu(R, R - a, As_, Rb, Rs, xi)
        ' Required area: Mu grows with As, so halve the interval up to the whole section.
        Dim lo As Double = 0, hi As Double = PI * R ^ 2, need As String = "!"
        If Mu(R, R - a, hi, Rb, Rs, x2) >= M Then
            For i As Integer = 1 To 60
                If Mu(R, R - a, (lo + hi) / 2, Rb, Rs, x2) >= M Then hi = (lo + hi) / 2 Else lo = (lo + hi) / 2
            Next
            need = Format(hi, "0.00")
        End If
        Dim h0 As Double = R * Sqrt(PI) - a, Qb As Double = 0.5 * Rbt * R * Sqrt(PI) * h0
        Dim sQa As String = "---", k3 As Integer = -1
        t = "D = " & N(2 * R) & " см, a = " & N(a) & " см, " & nb & " ст. d = " & N(d * 10) & " мм, As = " & Format(As_, "0.00") & " см2" & vbCrLf &
            "Rb = " & N(Rb) & " кгс/см2, Rbt = " & N(Rbt) & " кгс/см2, Rs = " & N(Rs) & " кгс/см2" & vbCrLf &
            "M = " & N(M / 100000) & " тс*м, Q = " & N(Q / 1000) & " тс" & vbCrLf &
            "Mu = " & N(Mu0 / 100000) & " тс*м (ξ = " & N(xi) & "), M/Mu = " & Format(M / Mu0, "0.0###") & vbCrLf &
            "Требуемая площадь продольной арматуры As = " & need & " см2" & vbCrLf &
            "Qb = 0.5*Rbt*b*h0 = " & N(Qb / 1000) & " тс (b = h = " & N(R * Sqrt(PI)) & " см), Q/Qb = " & N(Q / Qb) & vbCrLf
        If stirrups And Rsw > 0 And sw > 0 And dw > 0 Then
            sQa = "Qa:" & Format(Max(Q - Qb, 0) / (0.75 * Rsw * 2 * PI * dw ^ 2 / 4 / sw * h0), "0.0###")
            k3 = 0
            t &= "Qsw = 0.75*Rsw*Asw/sw*h0 = " & N(0.75 * Rsw * 2 * PI * dw ^ 2 / 4 / sw * h0 / 1000) & " тс, " & sQa & vbCrLf
        End If
        ' Cracks: the bars of the tension half, their centroid 2(R - a)/π beyond the centre.
        Dim c() As String = {"---", "---"}
        If f(0) = "#TRUE#" Then
            c = Cracks(M, V(f(45)), V(f(T_ - 10)), 1.3 * PI * (2 * R) ^ 3 / 32, V(f(36)), V(f(38)), 0.8 * (R + 2 * (R - a) / PI), As_ / 2, PI * R ^ 2 / 2, d, V(f(43)), V(f(44)), t)
        Else
            t &= "Ширина раскрытия трещин не рассчитывалась" & vbCrLf
        End If
        Return New List(Of Object)({False, Format(M, "0.###"), Format(Mu0, "0.###"), N(xi), Format(Q, "0.###"), Format(Qb, "0.###"),
            need, Format(As_, "0.00"), CInt(nb), CInt(d * 10), "Qb:" & Format(Q / Qb, "0.0###"), sQa, c(0), c(1), Format(M / Mu0, "0.0###"),
            0, "---", "---", k3, 2})
    End Function

    ' The crack check (see the header; kgf, cm, limits in mm): the long-lasting and the short
    ' field, its lines added to t. As = 0 means no tension steel was found.
    Function Cracks(ByVal M As Double, ByVal k1 As Double, ByVal k2 As Double, ByVal Wpl As Double, ByVal Rbtser As Double, ByVal Rsser As Double,
                    ByVal zs As Double, ByVal As_ As Double, ByVal Abt As Double, ByVal ds As Double, ByVal lim1 As Double, ByVal lim2 As Double, ByRef t As String) As String()
        Dim M2 As Double = M / k1, Ml As Double = k2 * M2, Mcrc As Double = Rbtser * Wpl
        t &= "Трещиностойкость: M(II) = M/" & N(k1) & " = " & N(M2 / 100000) & " тс*м, M(дл) = " & N(k2) & "*M(II) = " & N(Ml / 100000) &
            " тс*м, Mcrc = Rbt,ser*Wpl = " & N(Mcrc / 100000) & " тс*м" & vbCrLf
        If M2 <= Mcrc Then
            t &= "M(II) <= Mcrc: трещины не образуются (М < Mcrc)" & vbCrLf
            Return {"М < Mcrc", "М < Mcrc"}
        End If
        If As_ = 0 Then
            t &= "Ширина раскрытия трещин не рассчитывалась: нет растянутой арматуры" & vbCrLf
            Return {"---", "---"}
        End If
        t &= "σs = M(II)/(zs*As) = " & N(M2 / (zs * As_)) & " кгс/см2, zs = 0.8*h0 = " & N(zs) & " см, As = " & Format(As_, "0.00") & " см2, ds = " & N(ds * 10) & " мм" & vbCrLf
        If M2 / (zs * As_) > Rsser Then
            t &= "σs > Rs,ser = " & N(Rsser) & " кгс/см2 (Rs,ser < Gs)" & vbCrLf
            Return {"Acrc:Rs,ser < Gs", "Acrc:Rs,ser < Gs"}
        End If
        Dim ls As Double = Min(Max(0.5 * Abt / As_ * ds, Max(10 * ds, 10)), Min(40 * ds, 40))
        ' The width in mm under the moment Mx; none below Mcrc.
        Dim acrc = Function(Mx As Double, phi1 As Double) If(Mx <= Mcrc, 0, phi1 * 0.5 * (1 - 0.8 * Mcrc / Mx) * Mx / (zs * As_) / Es * ls * 10)
        Dim along As Double = acrc(Ml, 1.4), ashort As Double = acrc(M2, 1) - acrc(Ml, 1) + along
        t &= "ls = " & N(ls) & " см, acrc,дл = " & N(along) & " мм (допустимо " & N(lim2) & "), acrc,непр = " & N(ashort) & " мм (допустимо " & N(lim1) & ")" & vbCrLf
        Return {"Acrc:" & Format(along / lim2, "0.0###"), "Acrc:" & Format(ashort / lim1, "0.0###")}
    End Function
End Module
