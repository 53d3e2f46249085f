' Draws a scaled schematic of a stepped cross-section into an off-screen bitmap for the picture
' box p1, with ground lines, loads, pressure diagrams, section values and dimensions as optional
' layers. Geometry comes from Form1's text boxes, turned into thousandths, and computed values
' come from module-level variables such as dx2s, dgma1 or dyas, which must be set before drawing.
' The seven ToolStripButtons choose the layers, the Command buttons and Timer1 set fixed
' combinations, and Option1/Option2 switch labels between unprimed and primed or m_kf_nagr-divided
' values. Every change ends in a full redraw by ris, and closing only hides the form unless Text1
' holds "end".
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic.Compatibility
Friend Class Form_gr
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Despite its name, this is False only until Load sets it True. Resize and the two option
	''' handlers return at once while it is False, so size and check changes raised before Load
	''' start no drawing.
	''' </summary>
	Private IsInitializing As Boolean = False
	''' <summary>
	''' Set by ris's error handler and read once by Form_gr_Activated, which clears it instead of
	''' drawing; nothing else resets it.
	''' </summary>
	Private b_errs As Boolean
	''' <summary>
	''' Rebuilds the whole picture on every call. It reads the inputs, derives one scale factor a
	''' (pixels per thousandth of an entered value), draws the outline, then adds each layer whose
	''' ToolStripButton is checked, and finally hands the bitmap to p1. Horizontal positions are
	''' measured from pw / 2, so the outline stays centred whatever the client size. Vertical
	''' positions all start from the top of the outline, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a,
	''' which centres the total height.
	''' </summary>
	Private Sub ris()
		Dim bb As Bitmap
		Dim gg As Graphics
		Dim pp As Pen
		Dim fnt As Font
		Dim fntb As Font
		' The bitmap matches p1's current client area, so any change of p1's size needs another
		' call. The pen, the two fonts and the graphics are created anew on each call.
		bb = New Bitmap(p1.ClientRectangle.Width, p1.ClientRectangle.Height)
		gg = Graphics.FromImage(bb)
		pp = New Pen(Color.White)
		fnt = New Font("Arial", 8, FontStyle.Regular)
		fntb = New Font("Arial", 8, FontStyle.Bold)

		' From here on, any runtime error jumps to errs, for example an overflowing CInt when the
		' scale comes out infinite because both b4 and b are zero. The bitmap is then never
		' assigned, so p1 keeps its previous image.
		On Error GoTo errs
		gg.Clear(Color.White)

		Dim pw, ph As Integer
		Dim h, i, j, k, l As Integer
		Dim m, n As Double
		Dim q As Integer
		Dim r As Single
		Dim s, hs, hnizu, hverh, i200, ly As Integer
		Dim a, a1, a2 As Single
		Dim b, bhfmax, t1h5, t1h9, t1h17, t1h16, t1h18, t1h10, t1h6, t1h12, b3, b4, thwall, wwall, t1h7 As Integer
		Dim l4, bfmax1 As Short
		Dim dt, lim As Integer
		Dim sniz, sverh As Short
		Dim sdx, sdx_ As Single
		Dim sdx1, sdx1_ As Double
		Dim ist, nst As Short
		Dim a200, dugv As Short

		pw = p1.ClientRectangle.Width
		ph = p1.ClientRectangle.Height
		' wwall and thwall are pixel margins kept free around the outline. Each layer that draws
		' outside the outline widens them, so the outline shrinks to make room.
		wwall = VB6.TwipsToPixelsX(600)
		thwall = VB6.TwipsToPixelsY(600)
		' This addition is in pixels, not twips, unlike the other margin steps.
		If ToolStripButton4.Checked = True Or ToolStripButton6.Checked = True Then thwall = thwall + 50
		If Form1.Check3.CheckState = 1 Then thwall = thwall + VB6.TwipsToPixelsY(500)
		If ToolStripButton3.Checked = True Then wwall = wwall + VB6.TwipsToPixelsX(2000)

		If ToolStripButton5.Checked = True Then thwall = thwall + VB6.TwipsToPixelsY(450)
		If ToolStripButton2.Checked = True Then thwall = thwall + VB6.TwipsToPixelsY(1000)

		' With ToolStripButton4 the vertical margin is at least 1650 twips. The width test holds
		' after ToolStripButton3 has added 2000 twips to the 600-twip base (at 96 dpi, 40 + 133 =
		' 173 pixels against 173.3), so that layer gets a 4500-twip margin.
		If ToolStripButton4.Checked = True And thwall < VB6.TwipsToPixelsY(1650) Then thwall = VB6.TwipsToPixelsY(1650)
		If ToolStripButton3.Checked = True And wwall <= VB6.TwipsToPixelsX(2600) Then wwall = VB6.TwipsToPixelsX(4500)

		' Val reads the leading number of the text, takes only a dot as the decimal separator and
		' stops at the first other character. So "2.5" gives 2500 here and "2,5" gives 2000. The
		' products are rounded into Integer, so every length below is in thousandths of the typed
		' value.
		b4 = Val(Form1.t1.Item(8).Text) * 1000
		b3 = Val(Form1.t1.Item(7).Text) * 1000

		t1h12 = Val(Form1.t1.Item(18).Text) * 1000
		t1h6 = Val(Form1.t1.Item(17).Text) * 1000

		t1h10 = Val(Form1.t1.Item(1).Text) * 1000
		t1h16 = Val(Form1.t1.Item(4).Text) * 1000
		t1h18 = Val(Form1.t1.Item(3).Text) * 1000

		a200 = Val(Form1.t1.Item(0).Text) * 1000
		t1h7 = Val(Form1.tb1.Text) * 1000

		t1h17 = Val(Form1.t1.Item(2).Text) * 1000

		' t1h9, the height of the lowest part, is non-zero only when lin1 is checked and item 20
		' is positive. The same test gates every drawing of that part, and a zero t1h9 also keeps
		' the part out of the total height b.
		If Form1.lin1.Checked = True And Val(Form1.t1.Item(20).Text) > 0 Then
			t1h9 = Val(Form1.t1.Item(19).Text) * 1000
		Else
			t1h9 = 0
		End If
		t1h5 = Val(Form1.t1.Item(0).Text) * 1000

		' a2 is the scale that fits the base width b4 into the width left after wwall, and a1 fits
		' the total height b into the height left after thwall. The smaller one is taken, so both
		' fit. Example: pw = 800, wwall = 40 and b4 = 3000 give a2 = 0.253; ph = 600, thwall = 40
		' and b = 4000 give a1 = 0.14. So a = 0.14, and a 3000-wide base is 420 pixels.
		bhfmax = b4
		b = t1h10 + t1h16 + t1h9

		a2 = (pw - wwall) / bhfmax
		a1 = (ph - thwall) / b

		a = a2
		If a1 < a2 Then a = a1

		' fsc_corr is the zoom set by Command5 and Command6. Above 1, the outline can run past the
		' margins, and the bitmap clips whatever falls outside it.
		a = a * fsc_corr

		pp.Width = 2
		pp.DashStyle = DashStyle.Solid
		' Up to three filled rectangles are drawn. The upper part has its right edge b3 left of
		' the base's right edge and its left edge b3 + t1h5 left of it. The base is b4 wide,
		' centred on pw / 2, and starts t1h10 below the top. Under the lin1 test, a lowest part
		' t1h12 wide has its right edge t1h6 left of the base's right edge.
		gg.FillRectangle(Brushes.LightGreen, CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a), CInt((t1h5) * a), CInt((t1h10) * a) + 1)
		gg.FillRectangle(Brushes.LightGreen, CInt(pw / 2 - (b4) / 2 * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a), CInt((b4) * a), CInt((t1h16) * a))
		If Form1.lin1.Checked = True And Val(Form1.t1.Item(20).Text) > 0 Then
			gg.FillRectangle(Brushes.LightGreen, CInt(pw / 2 - (t1h6 + t1h12 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a), CInt((t1h12) * a), CInt((t1h9) * a))
		End If

		pp.Color = Color.Black

		' The black outline is traced edge by edge over the fills, using the same corner
		' expressions. When the lowest part is present, the base's bottom edge is split into the
		' pieces left and right of it, so the outline runs around that part.
		gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a), CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a)) 'l1
		gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a), CInt(pw / 2 - (b3 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a)) 'l2

		gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a), CInt(pw / 2 - (b3 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a)) 'l3
		gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a), CInt(pw / 2 - (b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a)) 'l4
		gg.DrawLine(pp, CInt(pw / 2 - (b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a), CInt(pw / 2 - (b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a))

		If Form1.lin1.Checked = True And Val(Form1.t1.Item(20).Text) > 0 Then
			gg.DrawLine(pp, CInt(pw / 2 - (b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a), CInt(pw / 2 - (t1h6 + t1h12 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a))
			gg.DrawLine(pp, CInt(pw / 2 - (t1h6 + t1h12 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a), CInt(pw / 2 - (t1h6 + t1h12 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16 + t1h9) * a))
			gg.DrawLine(pp, CInt(pw / 2 - (t1h6 + t1h12 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16 + t1h9) * a), CInt(pw / 2 - (t1h6 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16 + t1h9) * a))
			gg.DrawLine(pp, CInt(pw / 2 - (t1h6 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16 + t1h9) * a), CInt(pw / 2 - (t1h6 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a))
			gg.DrawLine(pp, CInt(pw / 2 - (t1h6 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a), CInt(pw / 2 + (b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a))
		Else
			gg.DrawLine(pp, CInt(pw / 2 - (b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a), CInt(pw / 2 + (b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a)) 'l5
		End If
		gg.DrawLine(pp, CInt(pw / 2 + (b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a), CInt(pw / 2 + (b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a))

		gg.DrawLine(pp, CInt(pw / 2 + (b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a), CInt(pw / 2 + (b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a))

		gg.DrawLine(pp, CInt(pw / 2 + (b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a), CInt(pw / 2 - (b3 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a)) 'l6

		pp.Width = 2

		' The left ground line lies t1(2) thousandths above the base top and runs from the upper
		' part's left face to the left border. ly keeps its y for the hatching that follows.
		gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(2).Text) * a * 1000), 0, CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(2).Text) * a * 1000)) 'l7

		ly = ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(2).Text) * a * 1000
		pp.Width = 1

		' Triplets of 10-pixel ticks, 5 pixels apart, are drawn every 200 twips going left. CInt
		' rounds the step: at 96 dpi, 200 twips is 13.3 pixels, so the step is -13. The loop does
		' not run at all when the face already lies left of x = 0.
		For i200 = CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a - VB6.TwipsToPixelsX(200)) To 0 Step CInt(-VB6.TwipsToPixelsX(200))
			gg.DrawLine(pp, i200 - 5, ly, i200 - 5, ly + 10)
			gg.DrawLine(pp, i200, ly, i200, ly + 10)
			gg.DrawLine(pp, i200 + 5, ly, i200 + 5, ly + 10)
		Next i200

		pp.Width = 2

		' The right ground line is level at t1(3) thousandths above the base top unless Check3 is
		' checked. In that case lim, the rise over the run to the right border, is the run times
		' the tangent of item 29 read as degrees. Example: a 300-pixel run at 10 degrees gives 300
		' × 0.176 ≈ 53, so the line ends 53 pixels higher at the border.
		If Form1.Check3.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a), p1.ClientRectangle.Width, CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a)) 'l8
		Else
			lim = p1.ClientRectangle.Width - (pw / 2 - (b3 - b4 / 2) * a)
			lim = lim * System.Math.Tan(Val(Form1.t1.Item(29).Text) / 180 * 3.1415)
			gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a), p1.ClientRectangle.Width, CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a - lim)) 'l8
		End If

		pp.Width = 1

		ly = ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a
		If Form1.Check3.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			For i200 = CInt(pw / 2 - (b3 - b4 / 2) * a + VB6.TwipsToPixelsX(200)) To p1.ClientRectangle.Width Step CInt(VB6.TwipsToPixelsX(200))
				gg.DrawLine(pp, i200 - 5, ly, i200 - 5, ly + 10)
				gg.DrawLine(pp, i200, ly, i200, ly + 10)
				gg.DrawLine(pp, i200 + 5, ly, i200 + 5, ly + 10)
			Next i200
		Else
			For i200 = CInt(pw / 2 - (b3 - b4 / 2) * a + VB6.TwipsToPixelsX(200)) To p1.ClientRectangle.Width Step CInt(VB6.TwipsToPixelsX(200))
				' Each tick is lifted in proportion to its distance from the first tick position,
				' reaching lim at the right border. The three ticks of a triplet are lifted
				' separately, so each follows the slope.
				hverh = lim * ((i200 - 5) - (pw / 2 - (b3 - b4 / 2) * a + VB6.TwipsToPixelsX(200))) / (p1.ClientRectangle.Width - (pw / 2 - (b3 - b4 / 2) * a + VB6.TwipsToPixelsX(200)))
				hnizu = lim * (i200 - (pw / 2 - (b3 - b4 / 2) * a + VB6.TwipsToPixelsX(200))) / (p1.ClientRectangle.Width - (pw / 2 - (b3 - b4 / 2) * a + VB6.TwipsToPixelsX(200)))
				hs = lim * ((i200 + 5) - (pw / 2 - (b3 - b4 / 2) * a + VB6.TwipsToPixelsX(200))) / (p1.ClientRectangle.Width - (pw / 2 - (b3 - b4 / 2) * a + VB6.TwipsToPixelsX(200)))

				gg.DrawLine(pp, i200 - 5, ly - hverh, i200 - 5, ly + 10 - hverh)
				gg.DrawLine(pp, i200, ly - hnizu, i200, ly + 10 - hnizu)
				gg.DrawLine(pp, i200 + 5, ly - hs, i200 + 5, ly + 10 - hs)
			Next i200
		End If

		' Section layer. Red marks cross the upper part (1) and the base under the upper part's
		' right face (3). Mark 2 crosses the base projection left of the upper part, drawn only
		' when b4 - b3 - t1h5 is positive, that is when the base reaches past the upper part's
		' left face. Mark 4 crosses the lowest part when it exists.
		If ToolStripButton1.Checked = True Then
			pp.Width = 2
			pp.Color = Color.Red

			gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a + 20), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - 10), CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a - 20), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - 10))
			gg.DrawString("1", fnt, Brushes.Black, pw / 2 - (b3 - b4 / 2) * a + 10, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - 40)

			If b4 - b3 - t1h5 > 0 Then
				gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a - 10), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - 20), CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a - 10), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 20))
				gg.DrawString("2", fnt, Brushes.Black, CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 5))
			End If
			gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a + 10), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - 20), CInt(pw / 2 - (b3 - b4 / 2) * a + 10), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 20))
			gg.DrawString("3", fnt, Brushes.Black, CInt(pw / 2 - (b3 - b4 / 2) * a - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 5))

			If Form1.lin1.Checked = True And Val(Form1.t1.Item(20).Text) > 0 Then
				gg.DrawLine(pp, CInt(pw / 2 - (t1h6 + t1h12 - b4 / 2) * a - 20), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 10), CInt(pw / 2 - (t1h6 - b4 / 2) * a + 20), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 10))
				gg.DrawString("4", fnt, Brushes.Black, CInt(pw / 2 - (t1h6 - b4 / 2) * a + 20), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 10))
			End If

			pp.Color = Color.Black
			' Section values come from module-level results and are printed as absolute values.
			' Option1 shows moment and shear from the unprimed variables, and Option2 shows only
			' the moment from the primed ones. Rows sit 100, 80, 60 and 40 pixels above the base
			' top for sections 1, 2, 3 and 4, so a missing section leaves its row empty.
			If Option1.Checked = True Then
				gg.DrawString("М1=" & Format(Math.Abs(dm1r - dm1l), "0.0##") & "тм" & " | " & "Q1=" & Format(Math.Abs(dq1r - dq1l), "0.0##") & "т", fnt, Brushes.Black, pw / 2 - (b3 - b4 / 2) * a + 25, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - 100)
			End If
			If Option2.Checked = True Then gg.DrawString("М1'=" & Format(Math.Abs(dm1r_ - dm1l_), "0.0##") & "тм", fnt, Brushes.Black, pw / 2 - (b3 - b4 / 2) * a + 25, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - 100)

			If Option1.Checked = True Then gg.DrawString("М3=" & Format(Math.Abs(dm3_3), "0.0##") & "тм" & " | " & "Q3=" & Format(Math.Abs(dq3_3), "0.0##") & "т", fnt, Brushes.Black, pw / 2 - (b3 - b4 / 2) * a + 25, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - 60)
			If Option2.Checked = True Then gg.DrawString("М3'=" & Format(Math.Abs(dm3_3_), "0.0##") & "тм", fnt, Brushes.Black, pw / 2 - (b3 - b4 / 2) * a + 25, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - 60)
			If b4 - b3 - t1h5 > 0 Then
				If Option1.Checked = True Then gg.DrawString("М2=" & Format(Math.Abs(dm2r - dm2l), "0.0##") & "тм" & " | " & "Q2=" & Format(Math.Abs(dq2r - dq2l), "0.0##") & "т", fnt, Brushes.Black, pw / 2 - (b3 - b4 / 2) * a + 25, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - 80)
				If Option2.Checked = True Then gg.DrawString("М2'=" & Format(Math.Abs(dm2r_ - dm2l_), "0.0##") & "тм", fnt, Brushes.Black, pw / 2 - (b3 - b4 / 2) * a + 25, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - 80)
			End If
			If Form1.lin1.Checked = True And Val(Form1.t1.Item(20).Text) > 0 Then
				If Option1.Checked = True Then gg.DrawString("М4=" & Format(Math.Abs(dm4rr), "0.0##") & "тм" & " | " & "Q4=" & Format(Math.Abs(dq4rr), "0.0##") & "т", fnt, Brushes.Black, pw / 2 - (b3 - b4 / 2) * a + 25, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - 40)
				If Option2.Checked = True Then gg.DrawString("М4'=" & Format(Math.Abs(dm4rr_), "0.0##") & "тм", fnt, Brushes.Black, pw / 2 - (b3 - b4 / 2) * a + 25, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - 40)
			End If

		End If
		' Base pressure diagram, drawn along a baseline 500 twips above the bottom of p1 and only
		' when both dgma1 and dgma1_ are positive. lim shortens the diagram from the right when
		' the selected minimum is negative. With dgma1 = 20, dgma2 = -5 and b4 = 3000, the ratio
		' is 5 / 15 and lim = 1000 thousandths, which becomes 1000 × a pixels (140 at a = 0.14).
		If ToolStripButton2.Checked = True And dgma1 > 0 And dgma1_ > 0 Then
			pp.Color = Color.Black
			pp.Width = 2
			lim = 0
			If Option1.Checked = True Then
				If dgma2 < 0 Then lim = CInt(b4 * Math.Abs(dgma2 / (dgma2 + dgma1)))
			Else
				If dgma2_ < 0 Then lim = CInt(b4 * Math.Abs(dgma2_ / (dgma2_ + dgma1_)))
			End If
			' lim is an Integer, so this product is rounded to whole pixels.
			lim = lim * a
			gg.DrawLine(pp, CInt(pw / 2 - (b4) / 2 * a), CInt(p1.ClientRectangle.Height - VB6.TwipsToPixelsY(500)), CInt(pw / 2 + (b4) / 2 * a - lim), CInt(p1.ClientRectangle.Height - VB6.TwipsToPixelsY(500)))
			gg.DrawLine(pp, CInt(pw / 2 - (b4) / 2 * a), CInt(p1.ClientRectangle.Height - VB6.TwipsToPixelsY(500)), CInt(pw / 2 - (b4) / 2 * a), CInt(p1.ClientRectangle.Height - VB6.TwipsToPixelsY(100)))

			' With no negative part, the diagram is a trapezoid. Its left ordinate is 400 twips,
			' its right ordinate is 400 × |dgma2| / dgma1 twips, and dt is their difference.
			' Example: dgma1 = 20 and dgma2 = 10 at 96 dpi give 26.7 and 13.3 pixels, so dt = 13.
			' Otherwise it is a triangle closing at the shortened end, and dt is the whole 400
			' twips.
			If lim = 0 Then
				gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a), CInt(p1.ClientRectangle.Height - VB6.TwipsToPixelsY(500)), CInt(pw / 2 + (b4) / 2 * a), CInt(p1.ClientRectangle.Height - VB6.TwipsToPixelsY(500) + VB6.TwipsToPixelsY(400) * Math.Abs(dgma2) / dgma1))
				gg.DrawLine(pp, CInt(pw / 2 - (b4) / 2 * a), CInt(p1.ClientRectangle.Height - VB6.TwipsToPixelsY(100)), CInt(pw / 2 + (b4) / 2 * a), CInt(p1.ClientRectangle.Height - VB6.TwipsToPixelsY(500) + VB6.TwipsToPixelsY(400) * Math.Abs(dgma2) / dgma1))
				dt = CInt(p1.ClientRectangle.Height - VB6.TwipsToPixelsY(100) - (p1.ClientRectangle.Height - VB6.TwipsToPixelsY(500) + VB6.TwipsToPixelsY(400) * Math.Abs(dgma2) / dgma1))
			Else
				gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a - lim), CInt(p1.ClientRectangle.Height - VB6.TwipsToPixelsY(500)), CInt(pw / 2 - (b4) / 2 * a), CInt(p1.ClientRectangle.Height - VB6.TwipsToPixelsY(100)))
				dt = CInt(VB6.TwipsToPixelsY(400))
			End If
			pp.Width = 1

			' Vertical hatching every 200 twips. s scales dt by the fraction of the span covered,
			' (i200 - left edge) / span, where (b4 - lim / a) × a is the span in pixels, so each
			' stroke ends on the sloping bottom edge.
			For i200 = CInt(pw / 2 - (b4) / 2 * a) To CInt(pw / 2 + (b4) / 2 * a - lim) Step CInt(VB6.TwipsToPixelsX(200))
				s = CInt(dt * (i200 - (pw / 2 - (b4) / 2 * a)) / (b4 - lim / a) / a)
				gg.DrawLine(pp, i200, CInt(p1.ClientRectangle.Height - VB6.TwipsToPixelsY(500)), i200, CInt(p1.ClientRectangle.Height - VB6.TwipsToPixelsY(100) - s))
			Next i200
			p1.ForeColor = Color.Black
			pp.Color = Color.Black
			' Gmax is labelled 1500 twips left of the base and Gmin to the right of it. Gmin is
			' left out when the diagram was cut short.
			If Option1.Checked = True Then gg.DrawString("Gmax=" & Format(dgma1, "0.0##") & "т/м2", fnt, Brushes.Black, pw / 2 - (b4) / 2 * a - VB6.TwipsToPixelsX(1500), p1.ClientRectangle.Height - VB6.TwipsToPixelsY(500))
			If Option2.Checked = True Then gg.DrawString("Gmax'=" & Format(dgma1_, "0.0##") & "т/м2", fnt, Brushes.Black, pw / 2 - (b4) / 2 * a - VB6.TwipsToPixelsX(1500), p1.ClientRectangle.Height - VB6.TwipsToPixelsY(500))
			If lim = 0 Then
				If Option1.Checked = True Then gg.DrawString("Gmin=" & Format(dgma2, "0.0##") & "т/м2", fnt, Brushes.Black, pw / 2 + (b4) / 2 * a + VB6.TwipsToPixelsX(500), p1.ClientRectangle.Height - VB6.TwipsToPixelsY(500))
				If Option2.Checked = True Then gg.DrawString("Gmin'=" & Format(dgma2_, "0.0##") & "т/м2", fnt, Brushes.Black, pw / 2 + (b4) / 2 * a + VB6.TwipsToPixelsX(500), p1.ClientRectangle.Height - VB6.TwipsToPixelsY(500))
			End If
		End If

		' A negative dx4s_ or dx2s_ shows a warning and calls Close, which the FormClosing handler
		' normally turns into hiding the form. ris still carries on afterwards and assigns the
		' bitmap.
		If dx4s_ < 0 Or dx2s_ < 0 Then
			MsgBox("Получены некорректные значения нагрузок на стену. Проверьте правильность заданных исходных данных.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "Исходные данные")
			Me.Close()
		End If

		If ToolStripButton3.Checked = True And dx2s > 0 And dx4s > 0 And dx2s_ > 0 And dx4s_ > 0 Then
			p1.ForeColor = Color.Black
			pp.Color = Color.Black
			' For ib_ugv 0 or 1 the left diagram is a single trapezoid. Otherwise it is drawn in
			' two passes, one per segment, by temporarily swapping module-level values.
			If ib_ugv = 0 Or ib_ugv = 1 Then
				nst = 1
			Else
				nst = 2
			End If
			For ist = 1 To nst
				' Pass 1 stands dx12s in for dx2s and raises the bottom end by nsnizu1. Pass 2
				' restores dx2s, stands dx12s_w in for dx1s, and lowers the top end by nsverhu1.
				' sniz and sverh are Short, so a shift above 32.767 entered units overflows and
				' ends in errs. The originals wait in sdx, sdx_, sdx1 and sdx1_, and every swap
				' must be undone before later blocks read these variables.
				If nst = 2 Then
					If ist = 1 Then
						sdx_ = dx2s_
						sdx = dx2s
						dx2s = dx12s
						dx2s_ = dx12s_
						sniz = -nsnizu1 * 1000
						sverh = 0
					End If
					If ist = 2 Then
						dx2s_ = sdx_
						dx2s = sdx
						' dx1s and dx1s_ hold the dx12s_w values in this pass and are restored after
						' the last one.
						sdx1 = dx1s : sdx1_ = dx1s_
						dx1s = dx12s_w
						dx1s_ = dx12s_w_
						sniz = 0
						sverh = nsverhu1 * 1000
					End If
				End If

				' Draws the bottom ordinate, and on the first pass only, the diagram's vertical
				' base line from the base bottom up to the left ground level.
				pp.Width = 2
				gg.DrawLine(pp, CInt(pw / 2 - (b4) / 2 * a - 100), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16 + sniz) * a), CInt(pw / 2 - (b4) / 2 * a - 100 - 50 * dx2s / (dx4s + dx3s)), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16 + sniz) * a))
				If ist = 1 Then gg.DrawLine(pp, CInt(pw / 2 - (b4) / 2 * a - 100), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a), CInt(pw / 2 - (b4) / 2 * a - 100), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(2).Text) * a * 1000))

				' A zero dx2s, for instance a zero dx12s in pass 1, would put a division by zero
				' into the coordinates below, so the rest of the pass is skipped.
				If dx2s = 0 Or dx2s_ = 0 Then
					GoTo lll
				End If
				' The slanted edge joins the top ordinate, dx1s on the diagram scale, to the
				' bottom ordinate. Option2 takes the top ordinate from the primed values.
				If Option1.Checked = True Then
					gg.DrawLine(pp, CInt(pw / 2 - (b4) / 2 * a - 100), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + sverh) * a - Val(Form1.t1.Item(2).Text) * a * 1000), CInt(pw / 2 - (b4) / 2 * a - 100 - 50 * dx1s / dx2s * dx2s / (dx4s + dx3s)), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + sverh) * a - Val(Form1.t1.Item(2).Text) * a * 1000))
					gg.DrawLine(pp, CInt(pw / 2 - (b4) / 2 * a - 100 - 50 * dx1s / dx2s * dx2s / (dx4s + dx3s)), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + sverh) * a - Val(Form1.t1.Item(2).Text) * a * 1000), CInt(pw / 2 - (b4) / 2 * a - 100 - 50 * dx2s / (dx4s + dx3s)), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16 + sniz) * a))
				Else
					gg.DrawLine(pp, CInt(pw / 2 - (b4) / 2 * a - 100), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + sverh) * a - Val(Form1.t1.Item(2).Text) * a * 1000), CInt(pw / 2 - (b4) / 2 * a - 100 - 50 * dx1s_ / dx2s_ * dx2s_ / (dx4s_ + dx3s_)), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + sverh) * a - Val(Form1.t1.Item(2).Text) * a * 1000))
					gg.DrawLine(pp, CInt(pw / 2 - (b4) / 2 * a - 100 - 50 * dx1s_ / dx2s_ * dx2s_ / (dx4s_ + dx3s_)), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + sverh) * a - Val(Form1.t1.Item(2).Text) * a * 1000), CInt(pw / 2 - (b4) / 2 * a - 100 - 50 * dx2s / (dx4s + dx3s)), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16 + sniz) * a))
				End If
				' The bottom value is printed only on the last pass and the top value only on the
				' first, so a two-pass diagram shows each outer value once.
				If (ist = 1 And nst = 1) Or (ist = 2 And nst = 2) Then
					If Option1.Checked = True Then gg.DrawString(Format(dx2s, "0.0##") & "т/м2", fnt, Brushes.Black, pw / 2 - (b4) / 2 * a - 100 - 50 * dx2s / (dx4s + dx3s) - 30, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16 + sniz) * a)
					If Option2.Checked = True Then gg.DrawString(Format(dx2s_, "0.0##") & "т/м2", fnt, Brushes.Black, pw / 2 - (b4) / 2 * a - 100 - 50 * dx2s / (dx4s + dx3s) - 30, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16 + sniz) * a)
				End If
				If dx1s > 0 And ist = 1 Then
					If Option1.Checked = True Then gg.DrawString(Format(dx1s, "0.0##") & "т/м2", fnt, Brushes.Black, pw / 2 - (b4) / 2 * a - 100 - 50 - 15, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(2).Text) * a * 1000 + 10)
					If Option2.Checked = True Then gg.DrawString(Format(dx1s_, "0.0##") & "т/м2", fnt, Brushes.Black, pw / 2 - (b4) / 2 * a - 100 - 50 - 15, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(2).Text) * a * 1000 + 10)
				End If
				' ly is the horizontal offset of the top end from the bottom end. Since dx1s /
				' dx2s * dx2s equals dx1s, it is 50 × (dx2s - dx1s) / (dx4s + dx3s). With dx2s =
				' 3, dx1s = 1 and a scale sum of 5, that is 20 pixels.
				ly = pw / 2 - (b4) / 2 * a - 100 - 50 * dx1s / dx2s * dx2s / (dx4s + dx3s) - (pw / 2 - (b4) / 2 * a - 100 - 50 * dx2s / (dx4s + dx3s))
				pp.Width = 1

				' Hatching runs from the bottom upwards every 200 twips. r is the height fraction,
				' and q = ly × r moves each stroke's end from the bottom ordinate towards the top
				' one, so halfway up in the example the stroke ends 30 - 10 = 20 pixels out. A dt
				' of zero or less means the segment has no height, and leaving the loop avoids
				' dividing by it.
				For i200 = CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16 + sniz) * a) To CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + sverh) * a - Val(Form1.t1.Item(2).Text) * a * 1000) Step CInt(-VB6.TwipsToPixelsX(200))
					lim = CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16 + sniz) * a - i200)
					dt = CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16 + sniz) * a - (ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + sverh) * a - Val(Form1.t1.Item(2).Text) * a * 1000))
					If dt <= 0 Then Exit For
					r = lim / dt
					q = ly * r
					gg.DrawLine(pp, CInt(pw / 2 - (b4) / 2 * a - 100), i200, CInt(pw / 2 - (b4) / 2 * a - 100 - 50 * dx2s / (dx4s + dx3s) + q), i200)
				Next i200
lll:
			Next ist
			' Puts back dx1s and dx1s_, which pass 2 replaced; dx2s was already restored inside
			' that pass.
			If nst = 2 Then dx1s = sdx1 : dx1s_ = sdx1_
			If Option1.Checked = True Then l4 = CInt(50 * dx3s / (dx4s + dx3s))
			If Option2.Checked = True Then l4 = CInt(50 * dx3s_ / (dx4s_ + dx3s_))

			' When ib_ugv and t1h7 are both non-zero, the right diagram is split like the left
			' one, and bfmax1 is the bottom ordinate of the upper segment, dx34s + dx3s on the
			' scale. Otherwise bfmax1 equals l4.
			If ib_ugv = 0 Or t1h7 = 0 Then
				nst = 1
				bfmax1 = l4
			Else
				nst = 2
				If Option1.Checked = True Then bfmax1 = CInt(50 * (dx34s + dx3s) / (dx4s + dx3s))
				If Option2.Checked = True Then bfmax1 = CInt(50 * (dx34s_ + dx3s_) / (dx4s_ + dx3s_))
			End If
			' This loop always makes two passes. Pass 1 draws from l4 to bfmax1, the dx34s segment
			' with its bottom raised by nsnizu2. Pass 2 draws from l4 out to 50 pixels, where dx4s
			' + dx3s ends, with its top lowered by nsverhu2 and bfmax1 recomputed from dx34s_w.
			' When nst is 1 nothing is swapped and bfmax1 stays l4, so pass 1 adds no width and
			' pass 2 draws the whole diagram.
			For ist = 1 To 2
				If nst = 2 Then
					If ist = 1 Then
						sdx_ = dx4s_
						sdx = dx4s
						dx4s = dx34s
						dx4s_ = dx34s_
						sniz = -nsnizu2 * 1000
						sverh = 0
					End If
					If ist = 2 Then
						dx4s_ = sdx_
						dx4s = sdx
						sniz = 0
						sverh = nsverhu2 * 1000
						If Option1.Checked = True Then bfmax1 = CInt(50 * (dx34s_w + dx3s) / (dx4s + dx3s))
						If Option2.Checked = True Then bfmax1 = CInt(50 * (dx34s_w_ + dx3s_) / (dx4s_ + dx3s_))
					End If
				End If
				pp.Width = 2
				If ist = 1 Then
					gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a + 50 + l4), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16 + sniz) * a), CInt(pw / 2 + (b4) / 2 * a + 50 + bfmax1), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16 + sniz) * a))
				End If
				If ist = 2 Then
					gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a + 50 + l4), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16 + sniz) * a), CInt(pw / 2 + (b4) / 2 * a + 50 + 50), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16 + sniz) * a))
				End If
				If ist = 1 Then
					gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a + 50 + l4), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a), CInt(pw / 2 + (b4) / 2 * a + 50 + l4), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a))
				End If
				' ly is the width the slanted edge spans on this pass: bfmax1 - l4 on pass 1 and
				' 50 - bfmax1 on pass 2. The hatching below shortens each stroke by ly times its
				' height fraction.
				If ist = 1 Then ly = CInt((-(pw / 2 + (b4) / 2 * a + 50 + l4) + (pw / 2 + (b4) / 2 * a + 50 + bfmax1)))
				If ist = 2 Then ly = CInt((-(pw / 2 + (b4) / 2 * a + 50 + bfmax1) + (pw / 2 + (b4) / 2 * a + 50 + 50)))
				If ist = 1 Then gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a + 50 + l4), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + sverh) * a - Val(Form1.t1.Item(3).Text) * 1000 * a), CInt(pw / 2 + (b4) / 2 * a + 50 + bfmax1), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16 + sniz) * a))
				If ist = 2 Then gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a + 50 + bfmax1), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + sverh) * a - Val(Form1.t1.Item(3).Text) * 1000 * a), CInt(pw / 2 + (b4) / 2 * a + 50 + 50), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16 + sniz) * a))
				' The dx4s value is printed once, on the last pass, just below the base's right
				' corner.
				If (ist = 1 And nst = 1) Or (ist = 2 And nst = 2) Then
					If Option1.Checked = True Then gg.DrawString(Format(dx4s, "0.0##") & "т/м2(грунт)", fnt, Brushes.Black, pw / 2 + (b4) / 2 * a + 20, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 5)
					If Option2.Checked = True Then gg.DrawString(Format(dx4s_, "0.0##") & "т/м2(грунт)", fnt, Brushes.Black, pw / 2 + (b4) / 2 * a + 20, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 5)
				End If

				pp.Width = 1
				For i200 = CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16 + sniz) * a) To CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + sverh) * a - Val(Form1.t1.Item(3).Text) * 1000 * a) Step CInt(-VB6.TwipsToPixelsX(200))
					q = CInt(ly * (ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16 + sniz) * a - i200) / (ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16 + sniz) * a - (ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + sverh) * a - Val(Form1.t1.Item(3).Text) * 1000 * a)))
					If ist = 1 Then gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a + 50 + l4), i200, CInt(pw / 2 + (b4) / 2 * a + 50 + bfmax1 - q), i200)
					If ist = 2 Then gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a + 50 + l4), i200, CInt(pw / 2 + (b4) / 2 * a + 50 + 50 - q), i200)
				Next i200
			Next ist

			' For ib_ugv = 1, a blue triangle is drawn 110 pixels right of the base. bfmax1 is
			' reused for its width: ((-(t1h16 + t1h17)) / 1000 + nsnizu2) on the 50-pixel scale.
			' It spans the levels t1h10 - t1h18 + tb1 and t1h10 - t1h17 below the top. The printed
			' value is that same bracket, and the hatching is every 100 twips.
			If ib_ugv = 1 Then
				pp.Width = 2
				pp.Color = Color.DodgerBlue
				bfmax1 = CInt(50 * ((0 - (t1h16 + t1h17)) / 1000 + nsnizu2) / (dx4s + dx3s))
				gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a + 110), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h17) * a), CInt(pw / 2 + (b4) / 2 * a + 110 + bfmax1), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h17) * a))
				gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a + 110), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h18 + Val(Form1.tb1.Text) * 1000) * a), CInt(pw / 2 + (b4) / 2 * a + 110), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h17) * a))
				gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a + 110), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h18 + Val(Form1.tb1.Text) * 1000) * a), CInt(pw / 2 + (b4) / 2 * a + 110 + bfmax1), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h17) * a))
				ly = CInt((-(pw / 2 + (b4) / 2 * a + 110) + (pw / 2 + (b4) / 2 * a + 110 + bfmax1)))
				pp.Width = 1
				For i200 = CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h17) * a) To CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h18 + Val(Form1.tb1.Text) * 1000) * a) Step CInt(-VB6.TwipsToPixelsX(100))
					q = CInt(ly * (ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h17) * a - i200) / (ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h17) * a - (ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h18 + Val(Form1.tb1.Text) * 1000) * a)))
					gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a + 110), i200, CInt(pw / 2 + (b4) / 2 * a + 110 + bfmax1 - q), i200)
				Next i200
				gg.DrawString(Format((0 - (t1h16 + t1h17)) / 1000 + nsnizu2, "0.0##") & "т/м2", fnt, Brushes.DodgerBlue, pw / 2 + (b4) / 2 * a + 110, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h17) * a + 5)
				gg.DrawString("(вода) ", fnt, Brushes.DodgerBlue, pw / 2 + (b4) / 2 * a + 110, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h17) * a + 15)
				pp.Color = Color.Black
			End If
			' For a positive dx3s, a band l4 wide is drawn next to the base between heights n and
			' m measured up from the base bottom. Example: t1(3) = 2 (2000), t1h16 = 500, dyas =
			' 800 and dybs = 1000 give n = 700 and m = 1700. The band therefore ends dyas below
			' the right ground level and spans dybs.
			If dx3s > 0 Then
				pp.Width = 2
				If Option1.Checked = True Then
					n = Val(Form1.t1.Item(3).Text) * 1000 - dyas - dybs + t1h16
					m = Val(Form1.t1.Item(3).Text) * 1000 - dyas + t1h16
				Else
					n = Val(Form1.t1.Item(3).Text) * 1000 - dyas_ - dybs_ + t1h16
					m = Val(Form1.t1.Item(3).Text) * 1000 - dyas_ + t1h16
				End If
				gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a + 50), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - n * a), CInt(pw / 2 + (b4) / 2 * a + 50 + l4), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - n * a))
				gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a + 50), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - n * a), CInt(pw / 2 + (b4) / 2 * a + 50), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - m * a))
				gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a + 50), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - m * a), CInt(pw / 2 + (b4) / 2 * a + 50 + l4), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - m * a))

				pp.Width = 1
				' The Ya and Yb dimension marks are drawn only while the band's top lies above the
				' base bottom, that is while dyas is less than t1(3) thousandths plus t1h16. Ya is
				' labelled only when dyas is positive.
				If dyas < Val(Form1.t1.Item(3).Text) * 1000 + t1h16 Then
					gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a + 50 - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - n * a), CInt(pw / 2 + (b4) / 2 * a + 60 - 30), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - n * a))
					gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a + 60 - 30), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - n * a - 5), CInt(pw / 2 + (b4) / 2 * a + 60 - 20), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - n * a + 5))

					gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a + 50 - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - m * a), CInt(pw / 2 + (b4) / 2 * a + 50 - 30), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - m * a))
					gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a + 60 - 30), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - m * a - 5), CInt(pw / 2 + (b4) / 2 * a + 60 - 20), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - m * a + 5))
					gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a + 60 - 25), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - n * a + 5), CInt(pw / 2 + (b4) / 2 * a + 60 - 25), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a - 5))
					gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a + 60 - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a), CInt(pw / 2 + (b4) / 2 * a + 50 - 30), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a))
					gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a + 60 - 30), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a - 5), CInt(pw / 2 + (b4) / 2 * a + 60 - 20), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a + 5))
					If Option1.Checked = True Then gg.DrawString("Yb", fnt, Brushes.Black, pw / 2 + (b4) / 2 * a + 50 - 45, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - m * a + 30)
					If Option2.Checked = True Then gg.DrawString("Yb'", fnt, Brushes.Black, pw / 2 + (b4) / 2 * a + 50 - 45, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - m * a + 30)
					If dyas > 0 Then
						If Option1.Checked = True Then gg.DrawString("Ya", fnt, Brushes.Black, pw / 2 + (b4) / 2 * a + 50 - 45, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a + 10)
						If Option2.Checked = True Then gg.DrawString("Ya'", fnt, Brushes.Black, pw / 2 + (b4) / 2 * a + 50 - 45, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a + 10)
					End If
				End If

				ly = l4

				If Option1.Checked = True Then gg.DrawString(Format(dx3s, "0.0##") & "т/м2 (полезная) ", fnt, Brushes.Black, pw / 2 + (b4) / 2 * a + 20, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 15)
				If Option2.Checked = True Then gg.DrawString(Format(dx3s_, "0.0##") & "т/м2 (полезная) ", fnt, Brushes.Black, pw / 2 + (b4) / 2 * a + 20, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 15)
				pp.Width = 1
				For i200 = CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - n * a) To CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - m * a) Step CInt(-VB6.TwipsToPixelsX(200))
					gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a + 50), i200, CInt(pw / 2 + (b4) / 2 * a + 50 + l4), i200)
				Next i200
			End If
			' The two band sizes, divided by 1000 to return to the typed unit, are printed in bold
			' at the top left.
			If Option1.Checked = True Then
				gg.DrawString("Ya = " & Format(dyas / 1000, "0.0##") & "м", fntb, Brushes.Black, 5, 10)
				gg.DrawString("Yb = " & Format(dybs / 1000, "0.0##") & "м", fntb, Brushes.Black, 5, 25)
			Else
				gg.DrawString("Ya' = " & Format(dyas_ / 1000, "0.0##") & "м", fntb, Brushes.Black, 5, 10)
				gg.DrawString("Yb' = " & Format(dybs_ / 1000, "0.0##") & "м", fntb, Brushes.Black, 5, 25)
			End If

		End If

		' Dashed blue level line for any of layers 3, 4 or 5 when ib_ugv is non-zero, placed t1h10
		' - t1h18 + tb1 thousandths below the top. For ib_ugv = 1 or t1h7 = 0, dugv = -(b4 - b3) ×
		' a starts the line at the upper part's right face, since the base left edge plus (b4 -
		' b3) × a is that face. Otherwise the line starts 200 pixels left of the base.
		If ToolStripButton3.Checked = True Or ToolStripButton4.Checked = True Or ToolStripButton5.Checked = True Then

			If ib_ugv <> 0 Then
				pp.Width = 1
				pp.Color = Color.DodgerBlue
				pp.DashStyle = DashStyle.Dash
				If ib_ugv = 1 Or t1h7 = 0 Then
					dugv = CInt((0 - (b4 - b3)) * a)
				Else
					dugv = 200
				End If
				gg.DrawLine(pp, CInt(pw / 2 - (b4) / 2 * a - dugv), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h18 + Val(Form1.tb1.Text) * 1000) * a), CInt(pw / 2 + (b4) / 2 * a + 200), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h18 + Val(Form1.tb1.Text) * 1000) * a))
				If ib_ugv > 1 Then
					gg.DrawString("УГВ", fntb, Brushes.DodgerBlue, CInt(pw / 2 - (b4) / 2 * a - 75), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h7 * a))
				Else
					gg.DrawString("УГВ", fntb, Brushes.DodgerBlue, CInt(pw / 2 + (b4 / 2 - b3 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h18 + Val(Form1.tb1.Text) * 1000) * a))
				End If
				pp.Color = Color.Black
				pp.DashStyle = DashStyle.Solid
			End If
		End If

		' Load layer. When item 5 is positive, the left load is a 30-pixel band from the left
		' border to the upper part's left face, resting on the left ground line, with arrows every
		' 200 twips.
		If ToolStripButton4.Checked = True Then
			If Val(Form1.t1.Item(5).Text) > 0 Then
				pp.Width = 2
				gg.DrawRectangle(pp, 0, CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(2).Text) * a * 1000 - 30), CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a), 30)
				If Option1.Checked = True Then gg.DrawString("Q1=" & Form1.t1.Item(5).Text & "т/м2", fnt, Brushes.Black, 20, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(2).Text) * a * 1000 - 50)
				' Group 2 loads are the entered value divided by Form1.m_kf_nagr.
				If Option2.Checked = True Then gg.DrawString("Q1=" & Format(Val(Form1.t1.Item(5).Text) / Val(Form1.m_kf_nagr.Text), "0.0##") & "т/м2", fnt, Brushes.Black, 20, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(2).Text) * a * 1000 - 50)

				For i200 = CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a - VB6.TwipsToPixelsX(200)) To 0 Step CInt(-VB6.TwipsToPixelsX(200))
					pp.Width = 1
					gg.DrawLine(pp, i200, CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(2).Text) * a * 1000), i200, CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(2).Text) * a * 1000 - 30))
					pp.Width = 2
					gg.DrawLine(pp, i200, CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(2).Text) * a * 1000), i200 - 7, CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(2).Text) * a * 1000 - 7))
					gg.DrawLine(pp, i200, CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(2).Text) * a * 1000), i200 + 7, CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(2).Text) * a * 1000 - 7))
				Next i200
			End If

			' The right load starts Text20 thousandths right of the upper part's right face and is
			' Text21 thousandths wide. Its label adds Text21 as b0 in the typed unit.
			If Val(Form1.t1.Item(6).Text) > 0 Then
				If Form1.Check3.CheckState = System.Windows.Forms.CheckState.Unchecked Then
					pp.Width = 2

					gg.DrawRectangle(pp, CInt(pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a - 30), CInt(Val(Form1.Text21.Text) * 1000 * a), 30)

					If Option1.Checked = True Then gg.DrawString("Q2=" & Form1.t1.Item(6).Text & "т/м2  (b0=" & Format(Val(Form1.Text21.Text), "0.0##") & "м)", fnt, Brushes.Black, pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a + 20, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a - 55)
					If Option2.Checked = True Then gg.DrawString("Q2=" & Format(Val(Form1.t1.Item(6).Text) / Val(Form1.m_kf_nagr.Text), "0.0##") & "т/м2  (b0=" & Format(Val(Form1.Text21.Text), "0.0##") & "м)", fnt, Brushes.Black, pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a + 20, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a - 55)

					For i200 = CInt(pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a + VB6.TwipsToPixelsX(200)) To CInt(pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a + Val(Form1.Text21.Text) * 1000 * a) Step CInt(VB6.TwipsToPixelsX(200))
						pp.Width = 1
						gg.DrawLine(pp, i200, CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a), i200, CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a - 30))
						pp.Width = 2
						gg.DrawLine(pp, i200, CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a), CInt(i200 - 7), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a - 7))
						gg.DrawLine(pp, i200, CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a), i200 + 7, CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a - 7))
					Next i200
					pp.Width = 1
					If Val(Form1.Text20.Text) > 0 Then gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a - 5), CInt(pw / 2 - (b3 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a - 30 - 35))
					If Val(Form1.Text20.Text) > 0 Then gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a - 30 - 5), CInt(pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a - 30 - 35))

					If Val(Form1.Text20.Text) > 0 Then gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a - 10), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a - 25 - 30), CInt(pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a + 10), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a - 25 - 30))
					If Val(Form1.Text20.Text) > 0 Then gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a - 25 - 25), CInt(pw / 2 - (b3 - b4 / 2) * a + 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a - 25 - 35))
					If Val(Form1.Text20.Text) > 0 Then gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a - 25 - 25), CInt(pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a + 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a - 25 - 35))
					If Val(Form1.Text20.Text) > 0 Then gg.DrawString(Format((Val(Form1.Text20.Text) * 1000), "0"), fnt, Brushes.Black, pw / 2 - (b3 - b4 / 2) * a + 10, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a - 75)
				Else

					lim = p1.ClientRectangle.Width - (pw / 2 - (b3 - b4 / 2) * a)
					lim = lim * System.Math.Tan(Val(Form1.t1.Item(29).Text) / 180 * 3.1415)
					gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a - 30), p1.ClientRectangle.Width, CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a - lim - 30)) 'l8
					ly = ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a
					pp.Width = 2
					For i200 = CInt(pw / 2 - (b3 - b4 / 2) * a) To p1.ClientRectangle.Width Step CInt(VB6.TwipsToPixelsX(200))
						hverh = lim * ((i200 - 5) - (pw / 2 - (b3 - b4 / 2) * a + 20)) / (p1.ClientRectangle.Width - (pw / 2 - (b3 - b4 / 2) * a + 20))
						hnizu = lim * (i200 - (pw / 2 - (b3 - b4 / 2) * a + 20)) / (p1.ClientRectangle.Width - (pw / 2 - (b3 - b4 / 2) * a + 20))
						hs = lim * ((i200 + 5) - (pw / 2 - (b3 - b4 / 2) * a + 20)) / (p1.ClientRectangle.Width - (pw / 2 - (b3 - b4 / 2) * a + 20))

						gg.DrawLine(pp, i200, ly - hnizu - 30, i200, ly + 30 - hnizu - 30)
						If pp.Width = 2 Then
							pp.Width = 1
						Else
							pp.Width = 2
							gg.DrawLine(pp, i200, ly + 30 - hnizu - 30, i200 - 7, ly + 30 - hnizu - 30 - 7)
							gg.DrawLine(pp, i200, ly + 30 - hnizu - 30, i200 + 7, ly + 30 - hnizu - 30 - 7)
							pp.Width = 1
						End If
33:					Next i200

					gg.DrawString("Q2=" & Form1.t1.Item(6).Text & "т/м2", fnt, Brushes.Black, pw / 2 - (b3 - b4 / 2) * a, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a - 60)
				End If
			End If
		End If

		' Dimension layer. t1h5 and b4 are printed with Str, which puts a leading space before
		' non-negative numbers. The B dimension moves below the lowest part when one exists,
		' because t1h9 × a is added.
		If ToolStripButton5.Checked = True Then

			pp.Width = 1
			gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + 45), CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a + 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + 35))
			gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + 45), CInt(pw / 2 - (b3 - b4 / 2) * a + 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + 35))
			gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a - 60), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + 40), CInt(pw / 2 - (b3 - b4 / 2) * a + 10), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + 40))
			gg.DrawString(Str(t1h5) & "(b)", fnt, Brushes.Black, pw / 2 - (b3 + t1h5 - b4 / 2) * a - 70, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + 20)
			gg.DrawLine(pp, CInt(pw / 2 - (b4) / 2 * a - 20), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 35 + t1h9 * a), CInt(pw / 2 + (b4) / 2 * a + 20), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 35 + t1h9 * a))
			gg.DrawLine(pp, CInt(pw / 2 - (b4) / 2 * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 35 + 10 + t1h9 * a), CInt(pw / 2 - (b4) / 2 * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 35 - 30 + t1h9 * a))
			gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 35 + 10 + t1h9 * a), CInt(pw / 2 + (b4) / 2 * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 35 - 30 + t1h9 * a))

			gg.DrawLine(pp, CInt(pw / 2 - (b4) / 2 * a - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 35 + 5 + t1h9 * a), CInt(pw / 2 - (b4) / 2 * a + 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 35 - 5 + t1h9 * a))
			gg.DrawLine(pp, CInt(pw / 2 + (b4) / 2 * a - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 35 + 5 + t1h9 * a), CInt(pw / 2 + (b4) / 2 * a + 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 35 - 5 + t1h9 * a))
			gg.DrawString(Str(b4) & "(B)", fnt, Brushes.Black, pw / 2 + (b4) / 2 * a - 75, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 35 - 20 + t1h9 * a)
			If Form1.lin1.Checked = True And Val(Form1.t1.Item(20).Text) > 0 Then
				gg.DrawLine(pp, CInt(pw / 2 - (t1h6 + t1h12 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - 10), CInt(pw / 2 - (t1h6 + t1h12 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - t1h16 * a - 30))
				gg.DrawLine(pp, CInt(pw / 2 - (t1h6 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - 10), CInt(pw / 2 - (t1h6 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - t1h16 * a - 30))
				gg.DrawLine(pp, CInt(pw / 2 + (b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - 10 - t1h16 * a), CInt(pw / 2 + (b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - t1h16 * a - 30))
				gg.DrawLine(pp, CInt(pw / 2 - (t1h6 + t1h12 - b4 / 2) * a - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - t1h16 * a - 20), CInt(pw / 2 + (b4 / 2) * a + 20), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - t1h16 * a - 20))
				gg.DrawString(Str(t1h12), fnt, Brushes.Black, pw / 2 - (t1h6 + t1h12 - b4 / 2) * a - 5, CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - t1h16 * a - 20) - 20)
				gg.DrawString(Str(t1h6), fnt, Brushes.Black, pw / 2 - (t1h6 + t1h12 - b4 / 2) * a + 20, CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - t1h16 * a - 20) - 20)
				gg.DrawLine(pp, CInt(pw / 2 - (t1h6 + t1h12 - b4 / 2) * a - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - t1h16 * a - 20 + 5), CInt(pw / 2 - (t1h6 + t1h12 - b4 / 2) * a + 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - t1h16 * a - 20 - 5))
				gg.DrawLine(pp, CInt(pw / 2 - (t1h6 - b4 / 2) * a - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - t1h16 * a - 20 + 5), CInt(pw / 2 - (t1h6 - b4 / 2) * a + 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - t1h16 * a - 20 - 5))
				gg.DrawLine(pp, CInt(pw / 2 + (b4 / 2) * a - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - t1h16 * a - 20 + 5), CInt(pw / 2 + (b4 / 2) * a + 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - t1h16 * a - 20 - 5))

			End If

			' The projection of the base past the upper part's left face gets its own dimension
			' only when it is positive.
			If b4 - b3 - t1h5 > 0 Then
				gg.DrawLine(pp, CInt(pw / 2 - (b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - 10 - t1h16 * a), CInt(pw / 2 - (b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - t1h16 * a - 30))
				gg.DrawLine(pp, CInt(pw / 2 - (b4 / 2) * a - 45), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - t1h16 * a - 20), CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a + 20), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - t1h16 * a - 20))
				gg.DrawLine(pp, CInt(pw / 2 - (b4 / 2) * a - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - t1h16 * a - 20 + 5), CInt(pw / 2 - (b4 / 2) * a + 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - t1h16 * a - 20 - 5))
				gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - t1h16 * a - 20 + 5), CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a + 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - t1h16 * a - 20 - 5))
				gg.DrawString(Str(b4 - b3 - t1h5), fnt, Brushes.Black, pw / 2 - (b4 / 2) * a - 45, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - t1h16 * a - 40)
			End If
			' Left vertical dimension, 57 pixels left of the base. It has ticks at the base
			' bottom, at the left ground level and at the top, and shows the two heights t1(2) +
			' t1h16 and t1h10 - t1(2) in thousandths.
			gg.DrawLine(pp, CInt(pw / 2 - (b4) / 2 * a - 10), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a), CInt(pw / 2 - (b4) / 2 * a - 70), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a))
			gg.DrawLine(pp, CInt(pw / 2 - (b4) / 2 * a - 57), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 10), CInt(pw / 2 - (b4) / 2 * a - 57), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a - 10))

			l = 0
			If ToolStripButton6.Checked = True And Val(Form1.Text5.Text) + Val(Form1.Text6.Text) <> 0 Then l = 500
			gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a - 10 - VB6.TwipsToPixelsX(l)), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a), CInt(pw / 2 - (b4) / 2 * a - 70), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a))
			gg.DrawLine(pp, CInt(pw / 2 - (b4) / 2 * a - 57 - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - 5), CInt(pw / 2 - (b4) / 2 * a - 57 + 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 5))
			gg.DrawLine(pp, CInt(pw / 2 - (b4) / 2 * a - 57 - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10) * a - Val(Form1.t1.Item(2).Text) * a * 1000 - 5), CInt(pw / 2 - (b4) / 2 * a - 57 + 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10) * a - Val(Form1.t1.Item(2).Text) * a * 1000 + 5))
			gg.DrawLine(pp, CInt(pw / 2 - (b4) / 2 * a - 57 - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a - 5), CInt(pw / 2 - (b4) / 2 * a - 57 + 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + 5))
			gg.DrawString(Format(Val(Form1.t1.Item(2).Text) * 1000 + t1h16, "0"), fnt, Brushes.Black, pw / 2 - (b4) / 2 * a - 50, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - 30)
			gg.DrawString(Format(t1h10 - Val(Form1.t1.Item(2).Text) * 1000, "0"), fnt, Brushes.Black, pw / 2 - (b4) / 2 * a - 50, (ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10) * a - Val(Form1.t1.Item(2).Text) * a * 1000 + (ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a)) / 2)

			' A tb1 dimension is drawn 80 pixels right of the upper part's right face, with ticks
			' at the levels t1h10 - t1h18 and t1h10 - t1h18 + tb1 below the top.
			If ib_ugv <> 0 And Val(Form1.tb1.Text) > 0 Then
				If ToolStripButton3.Checked = True Or ToolStripButton4.Checked = True Or ToolStripButton5.Checked = True Then
					gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a + 80), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + Val(Form1.tb1.Text) * 1000 * a + 10 + t1h9 * a), CInt(pw / 2 - (b3 - b4 / 2) * a + 80), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h18) * a - 10))
					gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a + 80 - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h18 + Val(Form1.tb1.Text) * 1000) * a - 5), CInt(pw / 2 - (b3 - b4 / 2) * a + 80 + 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h18 + Val(Form1.tb1.Text) * 1000) * a + 5))
					gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a + 80 - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h18) * a - 5), CInt(pw / 2 - (b3 - b4 / 2) * a + 80 + 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h18) * a + 5))
					gg.DrawString(Format(Val(Form1.tb1.Text) * 1000, "0"), fnt, Brushes.Black, pw / 2 - (b3 - b4 / 2) * a + 85, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + Val(Form1.tb1.Text) * 1000 / 2 * a)

				End If
			End If

			' Right vertical dimension, 20 pixels right of the upper part. It has ticks at the
			' base bottom, the base top and the t1h10 - t1h18 level, plus the bottom of the lowest
			' part when t1h9 is positive. h and h2 are labelled between the ticks.
			gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a + 20), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 10 + t1h9 * a), CInt(pw / 2 - (b3 - b4 / 2) * a + 20), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h18) * a - 10))

			gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a + 20 - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - 5), CInt(pw / 2 - (b3 - b4 / 2) * a + 20 + 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 5))
			gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a + 20 - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - 5), CInt(pw / 2 - (b3 - b4 / 2) * a + 20 + 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a + 5))

			gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a + 20 - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h18) * a - 5), CInt(pw / 2 - (b3 - b4 / 2) * a + 20 + 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 - t1h18) * a + 5))

			If t1h9 > 0 Then
				gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a + 20 - 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - 5 + t1h9 * a), CInt(pw / 2 - (b3 - b4 / 2) * a + 20 + 5), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + 5 + t1h9 * a))
				gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a + 20 - 10), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + t1h9 * a), CInt(pw / 2 - (t1h6 + t1h12 - b4 / 2) * a - 10), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a + t1h9 * a))
				gg.DrawString(Str(t1h9), fnt, Brushes.Black, pw / 2 - (b3 - b4 / 2) * a + 30, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a - 5 + t1h9 * a + 5)
			End If
			gg.DrawString(Str(t1h16) & "(h)", fnt, Brushes.Black, pw / 2 - (b3 - b4 / 2) * a + 30, (ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a + ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10 + t1h16) * a) / 2 - 10)
			gg.DrawString(Format(Val(Form1.t1.Item(3).Text) * 1000, "0") & "(h2)", fnt, Brushes.Black, pw / 2 - (b3 - b4 / 2) * a + 25, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a + 30)

			' With a sloped right ground, this adds a dotted level reference, the angle from item
			' 29, and a 4-pixel circle after the number.
			If Form1.Check3.CheckState = 1 And Val(Form1.t1.Item(29).Text) > 0 Then

				pp.DashStyle = DashStyle.Dot

				gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10) * a - Val(Form1.t1.Item(3).Text) * 1000 * a), p1.ClientRectangle.Width, CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a)) 'l8
				gg.DrawString("p=" & Format(Val(Form1.t1.Item(29).Text), "0.0##"), fnt, Brushes.Black, CInt(p1.ClientRectangle.Width - 70), ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + (t1h10) * a - Val(Form1.t1.Item(3).Text) * 1000 * a + 5)
				pp.DashStyle = DashStyle.Solid
				gg.DrawEllipse(pp, p1.ClientRectangle.Width - 70 + 40, CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a + 5), 4, 4)
			End If
		End If

		' Applied-force layer. It draws the vertical force from Text2(0), the horizontal force
		' from Text5 - Text6 and the moment from Text3 - Text4, each only when non-zero, at the
		' top of the upper part. A positive vertical force puts the arrow tip on the top face and
		' a negative one 50 pixels above it. A positive horizontal difference points the tip at
		' the left face, and a negative one puts the tip 50 pixels out. Option2 prints each value
		' divided by m_kf_nagr.
		If ToolStripButton6.Checked = True Then
			pp.Width = 2
			pp.Color = ColorTranslator.FromOle((192))
			If Val(Form1.Text2(0).Text) > 0 Then
				gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 / 2 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a), CInt(pw / 2 - (b3 + t1h5 / 2 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a - 50))
				gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 / 2 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a), CInt(pw / 2 - (b3 + t1h5 / 2 - b4 / 2) * a - 10), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a - 10))
				gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 / 2 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a), CInt(pw / 2 - (b3 + t1h5 / 2 - b4 / 2) * a + 10), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a - 10))
			End If

			If Val(Form1.Text2(0).Text) < 0 Then
				gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 / 2 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a), CInt(pw / 2 - (b3 + t1h5 / 2 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a - 50))
				gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 / 2 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a - 50), CInt(pw / 2 - (b3 + t1h5 / 2 - b4 / 2) * a - 10), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a - 50 + 10))
				gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 / 2 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a - 50), CInt(pw / 2 - (b3 + t1h5 / 2 - b4 / 2) * a + 10), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a - 50 + 10))
			End If
			If Val(Form1.Text2(0).Text) <> 0 Then
				gg.DrawString("Pд", fntb, Brushes.Black, pw / 2 - (b3 + t1h5 / 2 - b4 / 2) * a - 20, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a - 70)
				If Option1.Checked = True Then
					gg.DrawString("Pд = " & Format(Math.Abs(Val(Form1.Text2(0).Text)), "0.0##") & "т", fntb, Brushes.Black, 5, 5)
				Else
					gg.DrawString("Pд = " & Format(Math.Abs(Val(Form1.Text2(0).Text)) / Val(Form1.m_kf_nagr.Text), "0.0##") & "т", fntb, Brushes.Black, 5, 5)
				End If
			End If
			If Val(Form1.Text5.Text) - Val(Form1.Text6.Text) <> 0 Then

				gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a), CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a - 50), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a))
				If Val(Form1.Text5.Text) - Val(Form1.Text6.Text) > 0 Then
					gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a), CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a - 10), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a - 10))
					gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a), CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a - 10), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + 10))
				Else
					gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a - 50), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a), CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a - 40), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + 10))
					gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a - 50), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a), CInt(pw / 2 - (b3 + t1h5 - b4 / 2) * a - 40), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a - 10))
				End If
				gg.DrawString("Qд", fntb, Brushes.Black, pw / 2 - (b3 + t1h5 - b4 / 2) * a - 50, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + 10)

				If Option1.Checked = True Then
					gg.DrawString("Qд = " & Format(Math.Abs(Val(Form1.Text5.Text) - Val(Form1.Text6.Text)), "0.0##") & "т", fntb, Brushes.Black, 5, 25)
				Else
					gg.DrawString("Qд = " & Format(Math.Abs(Val(Form1.Text5.Text) - Val(Form1.Text6.Text)) / Val(Form1.m_kf_nagr.Text), "0.0##") & "т", fntb, Brushes.Black, 5, 25)
				End If
			End If
			If Val(Form1.Text3.Text) - Val(Form1.Text4.Text) <> 0 Then
				' The moment is an arc in a square of side 2 × t1h5 × a centred on the top middle,
				' starting at 1 degree and sweeping -180 so it runs over the top. The sign of
				' Text3 - Text4 puts the arrowhead at its left or right end.
				gg.DrawArc(pp, CSng(pw / 2 - (b3 + t1h5 / 2 - b4 / 2) * a - t1h5 * a), CSng(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a - 5 - t1h5 * a), CSng(2 * t1h5 * a), CSng(2 * t1h5 * a), 1.0F, -180.0F)
				If Val(Form1.Text3.Text) - Val(Form1.Text4.Text) < 0 Then
					gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 / 2 - b4 / 2) * a - t1h5 * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a - 5), CInt(pw / 2 - (b3 + t1h5 / 2 - b4 / 2) * a - t1h5 * a - 10), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a - 10 - 5))
					gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 / 2 - b4 / 2) * a - t1h5 * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a - 5), CInt(pw / 2 - (b3 + t1h5 / 2 - b4 / 2) * a - t1h5 * a + 10), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a - 10 - 5))
				Else
					gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 / 2 - b4 / 2) * a + t1h5 * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a - 5), CInt(pw / 2 - (b3 + t1h5 / 2 - b4 / 2) * a + t1h5 * a - 10), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a - 10 - 5))
					gg.DrawLine(pp, CInt(pw / 2 - (b3 + t1h5 / 2 - b4 / 2) * a + t1h5 * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a - 5), CInt(pw / 2 - (b3 + t1h5 / 2 - b4 / 2) * a + t1h5 * a + 10), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a - 10 - 5))
				End If
				gg.DrawString("Мд", fntb, Brushes.Black, pw / 2 - (b3 + t1h5 / 2 - b4 / 2) * a - t1h5 * a - 20, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a - 5 - 40)
				If Option1.Checked = True Then
					gg.DrawString("Mд = " & Format(Math.Abs(Val(Form1.Text3.Text) - Val(Form1.Text4.Text)), "0.0##") & "тм", fntb, Brushes.Black, 5, 45)
				Else
					gg.DrawString("Mд = " & Format(Math.Abs(Val(Form1.Text3.Text) - Val(Form1.Text4.Text)) / Val(Form1.m_kf_nagr.Text), "0.0##") & "тм", fntb, Brushes.Black, 5, 45)
				End If

				p1.Font = VB6.FontChangeBold(p1.Font, False)
			End If

		End If

		' Wedge layer, drawn only with a positive right load: dotted lines from the right ground
		' level. deeg, deegs1 and deegs2 are angles in radians, printed as degrees via × 180 /
		' 3.141592654. Each offset j is the tangent times a drop k in pixels. Example: deeg =
		' 0.5236 and k = 100 give j = 57.7, rounded to 58 in the Integer.
		If ToolStripButton7.Checked = True And Val(Form1.t1.Item(6).Text) > 0 Then
			p1.ForeColor = Color.Black
			pp.Color = Color.Black
			pp.Width = 1
			pp.DashStyle = DashStyle.Dot
			' The first line from the upper part's right face drops to the base bottom level, with
			' k = (t1(3) + t1h16) × a; the second drops only by dyas × a.
			k = (Val(Form1.t1.Item(3).Text) * 1000 + t1h16) * a
			j = System.Math.Tan(deeg) * k
			gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a), CInt(pw / 2 - (b3 - b4 / 2) * a + j), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a + k)) 'gma2
			If Option1.Checked = True Then
				k = dyas * a
			Else
				k = dyas_ * a
			End If
			j = System.Math.Tan(deeg) * k
			gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a), CInt(pw / 2 - (b3 - b4 / 2) * a + j), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a + k)) 'gma2
			' From the load's start, a line leans back by deegs1 (Option1) or deegs2 (Option2) and
			' reaches 50 pixels below the dyas depth. The next line stops at dyas, and a 50-pixel
			' vertical stub marks its end for the labels.
			If Option1.Checked = True Then
				k = dyas * a + 50
				j = System.Math.Tan(deegs1) * k
			Else
				k = dyas_ * a + 50
				j = System.Math.Tan(deegs2) * k
			End If
			gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a), CInt(pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a - j), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a + k)) 'gma2

			If Option1.Checked = True Then
				k = dyas * a
				j = System.Math.Tan(deegs1) * k
			Else
				k = dyas_ * a
				j = System.Math.Tan(deegs2) * k
			End If
			gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a), CInt(pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a - j), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a + k)) 'gma2
			gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a - j), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a + k), CInt(pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a - j), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a + k + 50)) 'gma2

			gg.DrawString("E", fnt, Brushes.Black, pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a - j + 10, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a + k + 50 - 10)
			If Option1.Checked = True Then
				gg.DrawString("Э0'", fnt, Brushes.Black, pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a - j + 10 - 45, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a + k + 50 - 10)
			Else
				gg.DrawString("Э0''", fnt, Brushes.Black, pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a - j + 10 - 45, ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a + k + 50 - 10)
			End If

			gg.DrawString("E = " & Format((deeg * 180 / 3.141592654), "0.0##") & "(градус)", fntb, Brushes.Black, 5, 40)
			If Option1.Checked = True Then
				gg.DrawString("Э0' = " & Format((deegs1 * 180 / 3.141592654), "0.0##") & "(градус)", fntb, Brushes.Black, 5, 55)
			Else
				gg.DrawString("Э0'' = " & Format((deegs2 * 180 / 3.141592654), "0.0##") & "(градус)", fntb, Brushes.Black, 5, 55)
			End If

			' From the load's end, a line leans outwards by the same j and k, and a horizontal
			' line closes the figure between the two lower ends.
			gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a + Val(Form1.Text21.Text) * 1000 * a), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a), CInt(pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a + Val(Form1.Text21.Text) * 1000 * a + j), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a + k)) 'Ec_
			gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a - j), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a + k), CInt(pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a + Val(Form1.Text21.Text) * 1000 * a + j), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a + k)) 'Ec_

			' When dyas + dybs + 1 still lies above the base bottom, a further line drops dybs × a
			' from the outer end, leaning back by h, then runs across to 15 pixels past the base's
			' right edge.
			If (Option1.Checked = True And dyas + dybs + 1 <= (t1h16 + Val(Form1.t1.Item(3).Text) * 1000)) Or (Option2.Checked = True And dyas_ + dybs_ + 1 <= (t1h16 + Val(Form1.t1.Item(3).Text) * 1000)) Then
				If Option1.Checked = True Then
					i = dybs * a
					h = System.Math.Tan(deegs1) * i
				Else
					i = dybs_ * a
					h = System.Math.Tan(deegs2) * i
				End If
				gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a + Val(Form1.Text21.Text) * 1000 * a + j), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a + k), CInt(pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a + Val(Form1.Text21.Text) * 1000 * a + j - h), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a + k + i))
				gg.DrawLine(pp, CInt(pw / 2 - (b3 - b4 / 2) * a + Val(Form1.Text20.Text) * 1000 * a + Val(Form1.Text21.Text) * 1000 * a + j - h), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a + k + i), CInt(pw / 2 + (b4) / 2 * a + 50 - 35), CInt(ph / 2 - (t1h10 + t1h16 + t1h9) / 2 * a + t1h10 * a - Val(Form1.t1.Item(3).Text) * 1000 * a + k + i))
			End If
		End If

		' Only here does p1 receive the new bitmap, and Exit Sub keeps the normal path out of
		' errs.
		p1.Image = bb
		Exit Sub
errs:
		' Form_gr_Activated reads this flag.
		b_errs = True
		MsgBox("Ошибка отрисовки стены. Проверьте корректность заданных исходных данных.", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Ошибка")
	End Sub

	''' <summary>
	''' Puts the current picture on the clipboard; any failure, including having no picture yet,
	''' ends in the message.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		On Error GoTo err_

		My.Computer.Clipboard.Clear()
		My.Computer.Clipboard.SetImage(p1.Image)

		On Error GoTo 0
		Exit Sub
err_:
		MsgBox("Ошибка копирования в буфер обмена!", MsgBoxStyle.Exclamation, "Сообщение")
		On Error GoTo 0
	End Sub


	''' <summary>
	''' Presets that set every layer button, so no earlier layer remains. Command2 shows loads,
	''' dimensions and applied forces; Command3 shows both pressure diagrams, loads and wedge lines;
	''' Command4 shows only the sections.
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		ToolStripButton1.Checked = False
		ToolStripButton2.Checked = False
		ToolStripButton3.Checked = False
		ToolStripButton4.Checked = True
		ToolStripButton5.Checked = True
		ToolStripButton6.Checked = True
		ToolStripButton7.Checked = False
		ris()
	End Sub

	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		ToolStripButton1.Checked = False
		ToolStripButton2.Checked = True
		ToolStripButton3.Checked = True
		ToolStripButton4.Checked = True
		ToolStripButton5.Checked = False
		ToolStripButton6.Checked = False
		ToolStripButton7.Checked = True
		ris()
	End Sub

	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
		ToolStripButton1.Checked = True
		ToolStripButton2.Checked = False
		ToolStripButton3.Checked = False
		ToolStripButton4.Checked = False
		ToolStripButton5.Checked = False
		ToolStripButton6.Checked = False
		ToolStripButton7.Checked = False
		ris()
	End Sub

	''' <summary>
	''' Zooms in by 0.1 up to about 2; the factor multiplies the scale a inside ris.
	''' </summary>
	Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
		If fsc_corr >= 2 Then Exit Sub
		fsc_corr = fsc_corr + 0.1
		ris()
	End Sub

	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
		' Refused once the factor has reached 0.1 (a Single just above or below it).
		If fsc_corr < 0.15 Then Exit Sub
		fsc_corr = fsc_corr - 0.1
		ris()
	End Sub

	Private Sub Form_gr_Activated(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		' The activation that closing ris's error message brings draws nothing, or the message
		' would come back at once.
		If b_errs Then b_errs = False : Exit Sub
		' Every other activation redraws, so returning from Form1 picks up changed inputs and
		' results.
		ris()
	End Sub

	''' <summary>
	''' Unless Text1 holds "end", closing only hides the form and returns to Form1, so the form and
	''' its state outlive a user close, and Me.Close() in ris also only hides it.
	''' </summary>
	Private Sub Form_gr_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		If Text1.Text <> "end" Then
			e.Cancel = True
			Me.Visible = False

			Form1.Activate()
		End If
	End Sub

	Private Sub Form_gr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		IsInitializing = True
	End Sub
	''' <summary>
	''' Keeps the form at least 8100 × 6660 twips (540 × 444 pixels at 96 dpi) and sizes Frame1 and
	''' p1 from it. Setting Width or Height here raises Resize again, and the nested call then finds
	''' the size valid. Each resize redraws, because ris sizes its bitmap from p1.
	''' </summary>
	Private Sub Form_gr_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		If IsInitializing = False Then Exit Sub
		If VB6.PixelsToTwipsX(Me.Width) < 8100 Then Me.Width = VB6.TwipsToPixelsX(8100)
		If VB6.PixelsToTwipsY(Me.Height) < 6660 Then Me.Height = VB6.TwipsToPixelsY(6660)
		Frame1.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.Width) - 390)
		p1.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.Width) - 660)
		Frame1.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.Height) - 750)
		p1.Height = Me.Height - 130

		ris()
	End Sub
	Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1.CheckedChanged
		If IsInitializing = False Then Exit Sub
		' Only the button that became checked redraws, so switching between Option1 and Option2
		' draws once.
		If eventSender.Checked Then
			ris()
		End If
	End Sub
	Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option2.CheckedChanged
		If IsInitializing = False Then Exit Sub
		If eventSender.Checked Then
			ris()
		End If
	End Sub

	''' <summary>
	''' Each toolbar click redraws with the buttons' current Checked states; the handlers differ
	''' only in the button they handle.
	''' </summary>
	Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
		ris()
	End Sub

	Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
		ris()
	End Sub

	Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
		ris()
	End Sub

	Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
		ris()
	End Sub

	Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
		ris()
	End Sub

	Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
		ris()
	End Sub

	Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
		ris()
	End Sub

	''' <summary>
	''' One-shot timer. i_gra chooses the opening preset: 1 gives Command2, 2 and 3 give Command3
	''' with Option1 or Option2, and 4 gives Command4. i_gra is cleared afterwards. Setting an
	''' option that was not already checked raises CheckedChanged, which draws once before the
	''' preset draws again.
	''' </summary>
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		Timer1.Enabled = False
		If i_gra = 1 Then
			Command2_Click(Command2, New System.EventArgs())
		End If
		If i_gra = 2 Then
			Option1.Checked = True
			Command3_Click(Command3, New System.EventArgs())
		End If
		If i_gra = 3 Then
			Option2.Checked = True
			Command3_Click(Command3, New System.EventArgs())
		End If
		If i_gra = 4 Then
			Option1.Checked = True
			Command4_Click(Command4, New System.EventArgs())
		End If
		i_gra = 0
	End Sub
End Class
