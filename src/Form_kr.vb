' Draws a scaled cross-section into a bitmap and shows it in p1. The section has a rectangular
' body, the surface lines beside it, layer boundaries taken from a grid, and value diagrams. A
' single routine, ris, does all the drawing. It reads grunt's text boxes, the rows of grunt.dgv1
' and shared values such as ihz_public, the *_kr values and fsc_corr, and it chooses what to draw
' from the Checked states of the ToolStripButtons and of Option1/Option2. The toolbar, preset,
' zoom, option, resize, activation and timer handlers all redraw through ris, and Command1 copies
' the finished picture to the clipboard. Drawing errors are caught inside ris, which sets b_errs,
' and closing the form only hides it unless Text1 holds "end".
Imports Microsoft.VisualBasic.Compatibility.VB6
Friend Class Form_kr
    ''' <summary>
    ''' Builds the picture from scratch on each call. A new bitmap the size of p1's client area is
    ''' cleared to white, the chosen parts are drawn on it, and only at the end is it assigned to
    ''' p1.Image. A failure part way therefore leaves the previous picture on show. Besides drawing,
    ''' ris writes variables that are not declared in it, such as dx1s, dx2s, dx2s_, dx4s and dx4s_,
    ''' so those keep the values from the last call after it returns.
    ''' </summary>
    Private Sub ris()
        Dim ybase, ytop, ybot As Short
        Dim dy As Integer
        Dim xsm_, yb_ As Short
        Dim adx4sdx3s, adx4s_dx3s_ As Single
        Dim hbet1, dhbet1, W As Integer
        Dim yb0, sgr0 As Double
        Dim dx1 As Integer
        Dim ratio, dx3, dx3_ As Single
        Dim ipy, dy2s, dy1s, dy5s, i, yton As Integer
        Dim yo, yoy, yox As Single
        Dim dx, xma, xsm, xlm, ip1y, visota, yfp, yf, ys, sx, ha1, vs1, XZ1, XZ2 As Integer
        ' ip, dh, smet and smet_ are Short, so depths summed from the grid must stay within 32767.
        ' A larger sum, or a pixel value too big for a Short or Integer, raises an overflow, and
        ' the error handler then reports it.
        Dim i_ton, j, ip, dh, smet, smet_ As Short
        Dim hugv As Integer
        Dim ss, s4 As String
        Dim YB1, YB2 As Integer

        Dim MyImage As New Bitmap(p1.ClientRectangle.Width, p1.ClientRectangle.Height)
        Dim objGraphics = Graphics.FromImage(MyImage)
        Dim pen1 As New Drawing.Pen(Drawing.Color.White)
        Dim shrift As Font
        Dim shrift2 As Font
        shrift = New Font("Arial", 8, FontStyle.Regular)
        shrift2 = New Font("Arial", 8, FontStyle.Bold)
        ' From here any run-time error jumps to err_ and skips the assignment to p1.Image.
        ' Examples are an overflow, a grid cell whose Value is Nothing reaching ToString, or a
        ' grid row index past the end.
        On Error GoTo err_

        objGraphics.Clear(System.Drawing.Color.White)

        XZ1 = p1.ClientRectangle.Width
        XZ2 = p1.ClientRectangle.Height

        ' vs1 and ha1 are the horizontal and vertical pixel margins kept free around the body, and
        ' each option that draws outside it reserves more. At 96 DPI 600 twips are 40 pixels. With
        ' ToolStripButton3 checked, 600 + 2000 twips come to about 173 pixels, which is under the
        ' 2600-twip bound, so vs1 is then set to 4500 twips, or 300 pixels.
        vs1 = TwipsToPixelsX(600)
        ha1 = TwipsToPixelsY(600)
        If ToolStripButton4.Checked Then ha1 = ha1 + 50
        If grunt.Check3.CheckState = CheckState.Checked Then
            ha1 = ha1 + TwipsToPixelsY(500)
        End If
        If ToolStripButton3.Checked Then
            vs1 = vs1 + TwipsToPixelsX(2000)
        End If
        If ToolStripButton5.Checked Then ha1 = ha1 + TwipsToPixelsY(450)
        If ToolStripButton4.Checked And ha1 < TwipsToPixelsY(1650) Then ha1 = TwipsToPixelsY(1650)
        If ToolStripButton3.Checked And vs1 <= TwipsToPixelsX(2600) Then vs1 = TwipsToPixelsX(4500)

        ' sx, xsm and xlm are all 100, while ys and xma are 0, so the body is 100 units wide and
        ' centred on XZ1/2. Its left edge, XZ1/2 - (ys + xsm - xlm/2)*yo, is XZ1/2 - 50*yo. Its
        ' right edge, XZ1/2 - (ys - xlm/2)*yo, is XZ1/2 + 50*yo.
        sx = 100
        ys = 0
        ' yf is Val(TextBox1) + ihz_public - 300 and visota is ihz_public - 300. So yf - visota is
        ' just Val(TextBox1), and yf + ip1y is Val(TextBox1) + ihz_public. yfp is a copy of yf, so
        ' every "+ yf*yo - yfp*yo" term below adds nothing. Val gives 0 for text that does not
        ' start with a number.
        yf = Val(grunt.TextBox1.Text) + ihz_public - 300
        ip1y = 300
        yfp = yf
        hugv = Val(grunt.TextBox2.Text)
        visota = ihz_public - 300
        ' The zone depths used by the Ya/Yb rectangle, the angle rays and the header are taken
        ' from the *_kr values at each call.
        dyas_ = dyas_kr_
        dyas = dyas_kr
        dybs = dybs_kr
        dybs_ = dybs_kr_
        xma = 0
        xsm = 100
        xlm = sx
        dx = yf + ip1y + xma
        ' yo is the scale in pixels per unit. It is the smaller of the width fit, (XZ1 - vs1)/100,
        ' and the height fit, (XZ2 - ha1)/(yf + 300), times the zoom factor fsc_corr. Example: an
        ' 800×600 client with 40-pixel margins, TextBox1 = 1000 and ihz_public = 2000 give yox =
        ' 7.6 and yoy = 560/3000 ≈ 0.187. So the height decides, and yo ≈ 0.187 at zoom 1.
        yox = (XZ1 - vs1) / xlm
        yoy = (XZ2 - ha1) / dx
        yo = yox
        If yoy < yox Then yo = yoy
        yo = yo * fsc_corr

        pen1.Width = 2
        pen1.DashStyle = Drawing2D.DashStyle.Solid

        ' Every vertical position is measured from the top T = XZ2/2 - (yf + ip1y)/2*yo, which
        ' centres a height of (yf + ip1y)*yo in the picture, and a depth d is drawn at T + d*yo.
        ' The first rectangle is the column down to depth yf + ihz_public_. The second is the
        ' ip1y-deep part under it, with the same 100-unit width.
        objGraphics.FillRectangle(Brushes.LightGreen, CInt(XZ1 / 2 - (ys + xsm - xlm / 2) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo), CInt(xsm * yo), CInt((yf + ihz_public_) * yo) + 1)
        objGraphics.FillRectangle(Brushes.LightGreen, CInt(XZ1 / 2 - (xlm / 2 * yo)), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ihz_public_) * yo), CInt(xlm * yo), CInt(ip1y * yo))

        pen1.Color = Color.Black
        ' linia shurpa
        objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys + xsm - xlm / 2) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo), CInt(XZ1 / 2 - (ys + xsm - xlm / 2) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ihz_public_) * yo))
        ' linia shurpa -
        objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys - xlm / 2) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo), CInt(XZ1 / 2 - (ys - xlm / 2) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ihz_public_) * yo))

        ' Together with the two verticals above, these segments outline the column and the part
        ' below it. They run along the top edge, the column's bottom at depth yf + ihz_public_,
        ' and down to depth yf + ip1y + ihz_public_.
        objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys + xsm - xlm / 2) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo), CInt(XZ1 / 2 - (ys - xlm / 2) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo))
        ' low izo grunt
        objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys + xsm - xlm / 2) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ihz_public_) * yo), CInt(XZ1 / 2 - xlm / 2 * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ihz_public_) * yo))
        objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - xlm / 2 * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ihz_public_) * yo), CInt(XZ1 / 2 - xlm / 2 * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y + ihz_public_) * yo))
        objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - xlm / 2 * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y + ihz_public_) * yo), CInt(XZ1 / 2 + xlm / 2 * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y + ihz_public_) * yo))
        objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y + ihz_public_) * yo), CInt(XZ1 / 2 + xlm / 2 * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y + ihz_public_) * yo))
        objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y + ihz_public_) * yo), CInt(XZ1 / 2 + xlm / 2 * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ihz_public_) * yo))
        objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ihz_public_) * yo), CInt(XZ1 / 2 - (ys - xlm / 2) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ihz_public_) * yo))

        pen1.Width = 2
        ' The ground line on the left is at depth yf - visota, that is Val(TextBox1), and it runs
        ' from the body's left edge to x = 0.
        objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys + xsm - xlm / 2) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - visota * yo), CInt(0), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - visota * yo))
        '   V1/2 jestgriv
        yton = XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - visota * yo
        pen1.Width = 1
        ' The hatching under that line is made of groups of three 10-pixel ticks set 5 pixels
        ' apart. A group is drawn every 200 twips (about 13 pixels at 96 DPI), stepping left from
        ' one step beyond the body down to x = 0.
        For i = (XZ1 / 2 - (ys + xsm - xlm / 2) * yo - TwipsToPixelsX(200)) To 0 Step -TwipsToPixelsX(200)
            objGraphics.DrawLine(pen1, i - 5, yton, i - 5, yton + 10)
            objGraphics.DrawLine(pen1, i, yton, i, yton + 10)
            objGraphics.DrawLine(pen1, i + 5, yton, i + 5, yton + 10)

        Next i
        pen1.Width = 2
        ' The right-side surface is at depth 0, level with the body's top, because yfp equals yf.
        ' When grunt.Check3 is checked, the surface rises instead by dy, which is the distance to
        ' the picture's right edge times tan(angle), with _t1_29 read in degrees and π taken as
        ' 3.1415. Example: 400 pixels at 10° gives about 400 × 0.176 = 70.5, stored as 71, so the
        ' line ends 71 pixels higher.
        If grunt.Check3.CheckState = CheckState.Unchecked Then

            objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys - xlm / 2) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo), CInt(p1.ClientRectangle.Width), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo))
        Else
            dy = p1.ClientRectangle.Width - (XZ1 / 2 - (ys - xlm / 2) * yo)
            dy = dy * Math.Tan(Val(grunt._t1_29.Text) / 180 * 3.1415)
            objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys - xlm / 2) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo), CInt(p1.ClientRectangle.Width), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo - dy))
        End If
        pen1.Width = 1
        yton = XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo
        If grunt.Check3.CheckState = CheckState.Unchecked Then
            For i = (XZ1 / 2 - (ys - xlm / 2) * yo + TwipsToPixelsX(200)) To p1.ClientRectangle.Width Step TwipsToPixelsX(200)
                objGraphics.DrawLine(pen1, i - 5, yton, i - 5, yton + 10)
                objGraphics.DrawLine(pen1, i, yton, i, yton + 10)
                objGraphics.DrawLine(pen1, i + 5, yton, i + 5, yton + 10)

            Next i
        Else
            For i = (XZ1 / 2 - (ys - xlm / 2) * yo + TwipsToPixelsX(200)) To p1.ClientRectangle.Width Step TwipsToPixelsX(200)
                ' On the slope each tick group is lifted by part of dy. The share is how far its x
                ' lies past the first tick position, divided by the span from that position to the
                ' right edge, so the ticks follow the sloped line. dy5s, dy1s and dy2s are the
                ' lifts for the left, middle and right tick.
                dy5s = dy * (i - 5 - (XZ1 / 2 - (ys - xlm / 2) * yo + TwipsToPixelsX(200))) / (p1.ClientRectangle.Width - (XZ1 / 2 - (ys - xlm / 2) * yo + TwipsToPixelsX(200)))
                dy1s = dy * (i - (XZ1 / 2 - (ys - xlm / 2) * yo + TwipsToPixelsX(200))) / (p1.ClientRectangle.Width - (XZ1 / 2 - (ys - xlm / 2) * yo + TwipsToPixelsX(200)))
                dy2s = dy * (i + 5 - (XZ1 / 2 - (ys - xlm / 2) * yo + TwipsToPixelsX(200))) / (p1.ClientRectangle.Width - (XZ1 / 2 - (ys - xlm / 2) * yo + TwipsToPixelsX(200)))
                objGraphics.DrawLine(pen1, i - 5, yton - dy5s, i - 5, yton + 10 - dy5s)
                objGraphics.DrawLine(pen1, i, yton - dy1s, i, yton + 10 - dy1s)
                objGraphics.DrawLine(pen1, i + 5, yton - dy2s, i + 5, yton + 10 - dy2s)
            Next
        End If


        ' otm setok
        If ToolStripButton4.Checked Then
            ' These are dashed layer boundaries. yton adds up the thickness in column 1 of each
            ' row, and each boundary lands at T + yton*yo, because the "- yton*2)/2" term reduces
            ' to that. The column 0 text is written to the right of the body, 10 pixels below the
            ' top of its layer.
            pen1.DashStyle = Drawing2D.DashStyle.Dash
            yton = 0
            For i = 0 To grunt.dgv1.Rows.Count - 1
                yton = yton + CInt(grunt.dgv1.Item(1, i).Value)


                objGraphics.DrawString(grunt.dgv1.Item(0, i).Value.ToString, shrift, Brushes.Black, CInt(XZ1 / 2 + xlm / 2 * yo + 155), CInt(XZ2 / 2 - (yf + ip1y + xma - yton * 2) / 2 * yo + yf * yo - yfp * yo - CInt(grunt.dgv1.Item(1, i).Value) * yo) + 10)
                ' The test comes after the label and before the line. So the first row whose
                ' running total passes ihz_public + Val(TextBox1) still gets its name but no
                ' boundary, and later rows are skipped. Example: rows 1500 and 2000 thick with a
                ' limit of 3000 draw one line, at 1500, and two labels.
                If yton > ihz_public + Val(grunt.TextBox1.Text) Then
                    Exit For
                End If

                objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys - xlm / 2) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma - yton * 2) / 2 * yo + yf * yo - yfp * yo), CInt(p1.ClientRectangle.Width), CInt(XZ2 / 2 - (yf + ip1y + xma - yton * 2) / 2 * yo + yf * yo - yfp * yo))
            Next
        End If
6:
        pen1.DashStyle = Drawing2D.DashStyle.Solid
        ' otmetki zemli
        If ToolStripButton1.Checked Then
            pen1.Width = 2
            pen1.Color = Color.Red
            objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys - xlm / 2) * yo + 20), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - 10), CInt(XZ1 / 2 - (ys + xsm - xlm / 2) * yo - 20), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - 10))
            objGraphics.DrawString("1", shrift, Brushes.Black, (XZ1 / 2 - (ys - xlm / 2) * yo + 10), (XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - 40))
            pen1.Color = Color.Black
            If Option1.Checked Then objGraphics.DrawString("М1=" & Format(Math.Abs(dm1r - dm1l), "0.0##") & "тм" & " | Q1=" & Format(Math.Abs(dq1r - dq1l), "0.0##") & "т", shrift, Brushes.Black, (XZ1 / 2 - (ys - xlm / 2) * yo + 25), (XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - 100))
            If Option2.Checked Then objGraphics.DrawString("М1'" & "=" & Format(Math.Abs(dm1r_ - dm1l_), "0.0##") & "тм", shrift, Brushes.Black, (XZ1 / 2 - (ys - xlm / 2) * yo + 25), (XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - 100))

        End If
        ' With dx1s and dx1s_ at 0, the left diagram drawn further down has zero width at its top.
        dx1s = 0 : dx1s_ = 0
        dh = 0
        ' ip is the depth Val(TextBox1) + ihz_public, which is the same as yf + ip1y, the bottom
        ' of the drawing. The loop adds row thicknesses until the running total dh reaches ip, and
        ' j is then the row that contains that depth. If the rows run out first, j ends at
        ' RowCount, and reading column 8 of that row raises an error that goes to err_.
        ip = Val(grunt.TextBox1.Text) + ihz_public
        For j = 0 To grunt.dgv1.RowCount - 1
            smet = Val(grunt.dgv1.Item(1, j).Value.ToString)
            dh = dh + smet
            If Not (dh < ip) Then Exit For
        Next
48:
        ss = grunt.dgv1.Item(8, j).Value.ToString
        ss = Replace(ss, ",", ".")
        ' Column 8 is scaled by how far ip lies below Val(TextBox1), compared with how far the
        ' row's bottom lies below it. Commas become points first because Val accepts only a point
        ' as the decimal sign. Example: TextBox1 = 1000, ip = 3000 and rows 1500 and 2000 thick
        ' give dh = 3500. With column 8 as "12,5", dx2s = 12.5 × 2000 / 2500 = 10.
        dx2s = Val(ss) * (ip - Val(grunt.TextBox1.Text)) / (dh - Val(grunt.TextBox1.Text))
        ' The group 2 value is the group 1 value divided by the factor in m_kf_nagr.
        dx2s_ = dx2s / Val(grunt.m_kf_nagr.Text)
        dh = 0
        ip = Val(grunt.TextBox1.Text) + ihz_public

        ' This second pass stops at the same row. Columns 9 and 10 hold two numbers written as
        ' "top/bottom". Val(ss) reads the part before the slash because Val stops at the first
        ' character that cannot continue a number. s4 is the text after the slash, or the whole
        ' text when there is none, since InStr then returns 0.
        For j = 0 To grunt.dgv1.Rows.Count - 1
            smet = Val(grunt.dgv1.Item(1, j).Value.ToString)

            dh = dh + smet
            If Not (dh < ip) Then
                ss = grunt.dgv1.Item(9, j).Value.ToString
                s4 = Strings.Right(ss, Len(ss) - InStr(ss, "/"))
                ss = Replace(ss, ",", ".")
                s4 = Replace(s4, ",", ".")
                ' dh becomes the distance from the row's top down to ip, and dx4s and dx4s_
                ' interpolate linearly between the top and bottom values. Example: a row 2000
                ' thick ending at 3500, with ip = 3000 and column 9 as "4/8", gives dh = 2000 -
                ' 500 = 1500 and dx4s = 4 + 4 × 1500/2000 = 7.
                dh = dh - ip
                dh = smet - dh
                dx4s = Val(ss) + ((Val(s4) - Val(ss)) * dh) / smet
                'v ugv
                ss = grunt.dgv1.Item(10, j).Value.ToString
                s4 = Strings.Right(ss, Len(ss) - InStr(ss, "/"))
                ss = Replace(ss, ",", ".")
                s4 = Replace(s4, ",", ".")
                dx4s_ = Val(ss) + (Val(s4) - Val(ss)) * dh / smet
                ' These sums, with dx3s and dx3s_ taken as they stand, become the width
                ' denominators for the layer diagrams and the water triangle.
                adx4sdx3s = dx4s + dx3s
                adx4s_dx3s_ = dx4s_ + dx3s_
                Exit For
            End If
4:
        Next
45:


        ' The diagrams appear only when ToolStripButton3 is checked and all four values are
        ' positive. This also keeps dx2s and dx2s_ off zero for the divisions below.
        If ToolStripButton3.Checked And dx2s > 0 And dx4s > 0 And dx2s_ > 0 And dx4s_ > 0 Then 'эпюры
            p1.ForeColor = Color.Black
            pen1.Color = Color.Black
            pen1.Width = 2
            ' The left diagram stands 100 pixels left of the body. Its bottom edge is a horizontal
            ' at the bottom of the drawing, with xsm_ at its initial 0, of length 50 × dx2s /
            ' (dx4s + dx3s). Its vertical axis runs up to depth Val(TextBox1). Every diagram width
            ' in ris is 50 pixels times a value divided by such a sum.
            objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - xlm / 2 * yo - 100), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y + xsm_) * yo), CInt(XZ1 / 2 - xlm / 2 * yo - 100 - 50 * dx2s / (dx4s + dx3s)), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y + xsm_) * yo))
            objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - xlm / 2 * yo - 100), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo), CInt(XZ1 / 2 - xlm / 2 * yo - 100), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - visota * yo))
            If Not (dx2s = 0 Or dx2s_ = 0) Then

                If Option1.Checked Then
                    ' The sloped edge joins the top width, from dx1s (or dx1s_ under Option2), at
                    ' depth Val(TextBox1) + yb_ to the end of the bottom edge. So the shape is a
                    ' trapezoid, or a triangle while the top width is 0.
                    objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - xlm / 2 * yo - 100), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + yb_) * yo - visota * yo), CInt(XZ1 / 2 - xlm / 2 * yo - 100 - 50 * dx1s / dx2s * dx2s / (dx4s + dx3s)), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + yb_) * yo - visota * yo))
                    objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - xlm / 2 * yo - 100 - 50 * dx1s / dx2s * dx2s / (dx4s + dx3s)), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + yb_) * yo - visota * yo), CInt(XZ1 / 2 - xlm / 2 * yo - 100 - 50 * dx2s / (dx4s + dx3s)), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y + xsm_) * yo))
                Else
                    objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - xlm / 2 * yo - 100), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + yb_) * yo - visota * yo), CInt(XZ1 / 2 - xlm / 2 * yo - 100 - 50 * dx1s_ / dx2s_ * dx2s_ / (dx4s_ + dx3s_)), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + yb_) * yo - visota * yo))
                    objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - xlm / 2 * yo - 100 - 50 * dx1s_ / dx2s_ * dx2s_ / (dx4s_ + dx3s_)), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + yb_) * yo - visota * yo), CInt(XZ1 / 2 - xlm / 2 * yo - 100 - 50 * dx2s / (dx4s + dx3s)), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y + xsm_) * yo))
                End If

                If Option1.Checked Then objGraphics.DrawString(Format(dx2s, "0.0##") & "т/м2", shrift, Brushes.Black, XZ1 / 2 - xlm / 2 * yo - 100 - 50 * dx2s / (dx4s + dx3s) - 30, XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y + xsm_) * yo)
                If Option2.Checked Then objGraphics.DrawString(Format(dx2s_, "0.0##") & "т/м2", shrift, Brushes.Black, XZ1 / 2 - xlm / 2 * yo - 100 - 50 * dx2s / (dx4s + dx3s) - 30, XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y + xsm_) * yo)

                ' yton is how much wider the bottom is than the top. The loop steps upward from
                ' the bottom every 200 twips, and ratio is the fraction of the height climbed, so
                ' each hatch line ends on the sloped edge. Example: with dx2s = 10, dx1s = 2 and a
                ' sum of 20, the widths are 25 and 5 and yton = 20. Halfway up, dx1 = 10 and the
                ' line is 15 wide.
                yton = XZ1 / 2 - xlm / 2 * yo - 100 - 50 * dx1s / dx2s * dx2s / (dx4s + dx3s) - (XZ1 / 2 - xlm / 2 * yo - 100 - 50 * dx2s / (dx4s + dx3s))
                pen1.Width = 1
                For i = (XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y + xsm_) * yo) To (XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + yb_) * yo - visota * yo) Step -TwipsToPixelsX(200)
                    dy = XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y + xsm_) * yo - i
                    ipy = XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y + xsm_) * yo - (XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + yb_) * yo - visota * yo)
                    ratio = dy / ipy
                    dx1 = yton * ratio
                    objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - xlm / 2 * yo - 100), CInt(i), CInt(XZ1 / 2 - xlm / 2 * yo - 100 - 50 * dx2s / (dx4s + dx3s) + dx1), CInt(i))
                Next

            End If
65:
            ' ybase is the width given to dx3s (dx3s_ under Option2) on the same 50-pixel scale.
            ' The layer diagrams start at that offset right of x = right edge + 50, which leaves
            ' the strip from 0 to ybase for the rectangle drawn when dx3s > 0. Example: dx3s = 5
            ' and dx4s = 15 give 12.5, which is stored as 12 in the Short.
            If Option1.Checked = True Then
                ybase = 50 * dx3s / (dx4s + dx3s)
            End If
            If Option2.Checked = True Then
                ybase = 50 * dx3s_ / (dx4s_ + dx3s_)
            End If
            dh = 0
            ' The right-hand diagram has one trapezoid per row, from the surface down to ip. smet
            ' is the row's thickness and smet_ the depth of its bottom, so the row spans T +
            ' (smet_ - smet)*yo to T + smet_*yo. Its width grows from ybase to ytop at the top and
            ' to ybot at the bottom.
            For j = 0 To grunt.dgv1.Rows.Count - 1
                smet = Val(grunt.dgv1.Item(1, j).Value.ToString)
                dh = dh + smet
                smet_ = dh
                ' The row that passes ip is cut there. dx3 is interpolated at ip, smet is
                ' shortened to the part above ip, smet_ becomes ip and dh becomes ip, so the loop
                ' ends after this row. Example: a row 2000 thick ending at 3500 with ip = 3000
                ' gives smet = 1500 and smet_ = 3000. A row ending exactly at ip fails ">" and is
                ' drawn whole by the other branch.
                If dh > ip Then
                    ss = grunt.dgv1.Item(9, j).Value.ToString
                    s4 = Strings.Right(ss, Len(ss) - InStr(ss, "/"))
                    ss = Replace(ss, ",", ".")
                    s4 = Replace(s4, ",", ".")
                    dh = dh - ip
                    dh = smet - dh
                    ' dx4s and dx4s_ are overwritten here with each row's top value, so after this
                    ' loop they no longer hold the interpolated values of the earlier pass. ybase
                    ' and the two sums were computed before the overwrite.
                    dx4s = Val(ss)
                    dx3 = Val(ss) + ((Val(s4) - Val(ss)) * dh) / smet
                    'v ugv
                    ss = grunt.dgv1.Item(10, j).Value.ToString
                    s4 = Strings.Right(ss, Len(ss) - InStr(ss, "/"))
                    ss = Replace(ss, ",", ".")
                    s4 = Replace(s4, ",", ".")
                    dx4s_ = Val(ss)
                    dx3_ = Val(ss) + (Val(s4) - Val(ss)) * dh / smet
                    smet = smet - (smet_ - ip)
                    smet_ = ip
                    dh = ip
                Else
                    ss = grunt.dgv1.Item(9, j).Value.ToString
                    s4 = Strings.Right(ss, Len(ss) - InStr(ss, "/"))
                    ss = Replace(ss, ",", ".")
                    s4 = Replace(s4, ",", ".")
                    dx4s = Val(ss)
                    dx3 = Val(s4)
                    ss = grunt.dgv1.Item(10, j).Value.ToString
                    s4 = Strings.Right(ss, Len(ss) - InStr(ss, "/"))
                    ss = Replace(ss, ",", ".")
                    s4 = Replace(s4, ",", ".")
                    dx4s_ = Val(ss)
                    dx3_ = Val(s4)
                End If
                If Option1.Checked Then
                    ' A sum that is zero or negative puts the top of the row at width ybase.
                    If adx4sdx3s > 0 Then
                        ytop = ybase + 50 * dx4s / adx4sdx3s
                    Else
                        ytop = 0

                    End If
                End If
                If Option2.Checked Then
                    If adx4s_dx3s_ > 0 Then
                        ytop = ybase + 50 * dx4s_ / adx4s_dx3s_
                    Else
                        ytop = 0

                    End If
                End If
                If Option1.Checked Then ybot = ybase + 50 * dx3 / adx4sdx3s
                If Option2.Checked Then ybot = ybase + 50 * dx3_ / adx4s_dx3s_
                pen1.Width = 2
                objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo + 50 + ybase), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (smet_ - smet) * yo), CInt(XZ1 / 2 + xlm / 2 * yo + 50 + ytop), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (smet_ - smet) * yo))
                objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo + 50 + ybase), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + smet_ * yo), CInt(XZ1 / 2 + xlm / 2 * yo + 50 + ybot), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + smet_ * yo))

                objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo + 50 + ybase), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (smet_ - smet) * yo), CInt(XZ1 / 2 + xlm / 2 * yo + 50 + ybase), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + smet_ * yo))
                objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo + 50 + ytop), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (smet_ - smet) * yo), CInt(XZ1 / 2 + xlm / 2 * yo + 50 + ybot), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + smet_ * yo))

                ' The top value is printed only for rows after the first, whose top lies at the
                ' surface. The bottom value is printed 15 pixels above each row's bottom.
                If Option1.Checked Then
                    If j > 0 Then
                        objGraphics.DrawString(Format(dx4s, "0.0##") & "", shrift, Brushes.Black, CInt(XZ1 / 2 + xlm / 2 * yo + 50 + ytop) + 5, CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (smet_ - smet) * yo))
                    End If
                    objGraphics.DrawString(Format(dx3, "0.0##") & "", shrift, Brushes.Black, CInt(XZ1 / 2 + xlm / 2 * yo + 50 + ybot), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + smet_ * yo) - 15)
                End If

                If Option2.Checked Then
                    If j > 0 Then
                        objGraphics.DrawString(Format(dx4s_, "0.0##") & "", shrift, Brushes.Black, CInt(XZ1 / 2 + xlm / 2 * yo + 50 + ytop) + 5, CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (smet_ - smet) * yo))
                    End If
                    objGraphics.DrawString(Format(dx3_, "0.0##") & "", shrift, Brushes.Black, CInt(XZ1 / 2 + xlm / 2 * yo + 50 + ybot), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + smet_ * yo) - 15)
                End If
                pen1.Width = 1
                ' The hatching runs every 10 pixels between the row's top and bottom y, with the
                ' outer end moved linearly from ytop to ybot. Example: for a row drawn from y 100
                ' to 200 with ytop 30 and ybot 50, dx1 at y 150 is 20 × 50/100 = 10. The line then
                ' ends at ytop + 10, the midpoint.
                YB1 = XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (smet_ - smet) * yo
                YB2 = XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + smet_ * yo
                For i = YB1 To YB2 Step 10
                    dx1 = ((CInt(XZ1 / 2 + xlm / 2 * yo + 50 + ybot) - CInt(XZ1 / 2 + xlm / 2 * yo + 50 + ytop)) * (i - YB1)) / (YB2 - YB1)
                    objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo + 50 + ybase), CInt(i), CInt(XZ1 / 2 + xlm / 2 * yo + 50 + ytop + dx1), CInt(i))
                Next

                ' This stops after the row that reaches ip, whether that row was cut, with dh set
                ' to ip, or ended exactly there.
                If dh >= ip Then Exit For '20140703
            Next
5:
            'uroven gruntovix vod
            If (ib_ugv = 1) And grunt.CheckBox4.Checked Then
                pen1.Width = 2
                pen1.Color = Color.DodgerBlue
                ' This part needs ib_ugv = 1 and grunt.CheckBox4 checked. It draws a triangle 120
                ' pixels right of the body, with zero width at depth hugv (TextBox2) and ytop wide
                ' at depth Val(TextBox1). ytop is 50 × (TextBox1 - TextBox2)/1000 / adx4sdx3s
                ' under either option. Example: 3000 and 1000 with adx4sdx3s = 5 give 20 pixels
                ' and the label 2.0.
                ytop = 50 * (Val(grunt.TextBox1.Text) - Val(grunt.TextBox2.Text)) / 1000 / adx4sdx3s
                objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo + 120), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf - visota) * yo), CInt(XZ1 / 2 + xlm / 2 * yo + 120 + ytop), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf - visota) * yo))
                objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo + 120), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf - yfp + hugv) * yo), CInt(XZ1 / 2 + xlm / 2 * yo + 120), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf - visota) * yo))
                objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo + 120), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf - yfp + hugv) * yo), CInt(XZ1 / 2 + xlm / 2 * yo + 120 + ytop), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf - visota) * yo))
                yton = (-(XZ1 / 2 + xlm / 2 * yo + 120) + (XZ1 / 2 + xlm / 2 * yo + 120 + ytop))
                pen1.Width = 1
                ' The hatching climbs from depth Val(TextBox1) toward hugv, and dx1 grows with
                ' height. Each line is ytop - dx1 long, so the lines shrink to nothing at the
                ' water level.
                For i = (XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf - visota) * yo) To (XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf - yfp + hugv) * yo) Step -TwipsToPixelsX(100)
                    dx1 = yton * (XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf - visota) * yo - i) / (XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf - visota) * yo - (XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf - yfp + hugv) * yo))
                    objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo + 120), CInt(i), CInt(XZ1 / 2 + xlm / 2 * yo + 120 + ytop - dx1), CInt(i))
                Next


                objGraphics.DrawString(Format((Val(grunt.TextBox1.Text) - Val(grunt.TextBox2.Text)) / 1000, "0.0##") & "т/м2", shrift, Brushes.DodgerBlue, XZ1 / 2 + xlm / 2 * yo + 120, XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf - visota) * yo + 5)
                objGraphics.DrawString("(вода) ", shrift, Brushes.DodgerBlue, XZ1 / 2 + xlm / 2 * yo + 120, XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf - visota) * yo + 15)
                pen1.Color = Color.Black
            End If

            ' эпюра оснований VR3
            If dx3s > 0 Then
                pen1.Width = 2
                If Option1.Checked Then
                    ' sgr0 and yb0 are heights above the drawing's bottom. Since the y value is T
                    ' + (yf + ip1y - h)*yo and yfp equals yf, they land at depths dyas + dybs and
                    ' dyas, or at the primed depths under Option2. The rectangle between them
                    ' fills the x offsets from 50 to 50 + ybase.
                    sgr0 = yfp - dyas - dybs + ip1y
                    yb0 = yfp - dyas + ip1y
                Else
                    sgr0 = yfp - dyas_ - dybs_ + ip1y
                    yb0 = yfp - dyas_ + ip1y
                End If

                objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo + 50), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo - sgr0 * yo), CInt(XZ1 / 2 + xlm / 2 * yo + 50 + ybase), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo - sgr0 * yo))
                objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo + 50), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo - sgr0 * yo), CInt(XZ1 / 2 + xlm / 2 * yo + 50), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo - yb0 * yo))
                objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo + 50 + ybase), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo - sgr0 * yo), CInt(XZ1 / 2 + xlm / 2 * yo + 50 + ybase), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo - yb0 * yo))
                objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo + 50), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo - yb0 * yo), CInt(XZ1 / 2 + xlm / 2 * yo + 50 + ybase), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo - yb0 * yo))
                pen1.Width = 1


                ' These are dimension marks left of that rectangle: extension lines and 45° ticks
                ' at both its levels and at the surface, a vertical line joining them, and the
                ' labels. They are drawn only while dyas lies above the bottom of the drawing, and
                ' the Ya label only when dyas is positive. Both tests use dyas under either
                ' option.
                If dyas < yfp + ip1y Then
                    objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo + 50 - 5), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo - sgr0 * yo), CInt(XZ1 / 2 + xlm / 2 * yo + 60 - 30), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo - sgr0 * yo))
                    objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo + 60 - 30), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo - sgr0 * yo - 5), CInt(XZ1 / 2 + xlm / 2 * yo + 60 - 20), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo - sgr0 * yo + 5))


                    objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo + 50 - 5), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo - yb0 * yo), CInt(XZ1 / 2 + xlm / 2 * yo + 50 - 30), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo - yb0 * yo))
                    objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo + 60 - 30), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo - yb0 * yo - 5), CInt(XZ1 / 2 + xlm / 2 * yo + 60 - 20), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo - yb0 * yo + 5))
                    objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo + 60 - 25), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo - sgr0 * yo + 5), CInt(XZ1 / 2 + xlm / 2 * yo + 60 - 25), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo - 5))
                    objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo + 60 - 5), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo), CInt(XZ1 / 2 + xlm / 2 * yo + 50 - 30), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo))

                    objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo + 60 - 30), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo - 5), CInt(XZ1 / 2 + xlm / 2 * yo + 60 - 20), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo + 5))
                    If Option1.Checked Then objGraphics.DrawString("Yb", shrift, Brushes.Black, XZ1 / 2 + xlm / 2 * yo + 50 - 45, XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo - yb0 * yo + 30)
                    If Option2.Checked Then objGraphics.DrawString("Yb'", shrift, Brushes.Black, XZ1 / 2 + xlm / 2 * yo + 50 - 45, XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo - yb0 * yo + 30)
                    If dyas > 0 Then
                        If Option1.Checked Then objGraphics.DrawString("Ya", shrift, Brushes.Black, XZ1 / 2 + xlm / 2 * yo + 50 - 45, XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo + 10)
                        If Option2.Checked Then objGraphics.DrawString("Ya'", shrift, Brushes.Black, XZ1 / 2 + xlm / 2 * yo + 50 - 45, XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo + 10)
                    End If
                End If

                yton = ybase
                If Option1.Checked Then objGraphics.DrawString(Format(dx3s, "0.0##") & "т/м2 (полезная) ", shrift, Brushes.Black, XZ1 / 2 + xlm / 2 * yo + 20, XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo + 15)
                If Option2.Checked Then objGraphics.DrawString(Format(dx3s_, "0.0##") & "т/м2 (полезная) ", shrift, Brushes.Black, XZ1 / 2 + xlm / 2 * yo + 20, XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo + 15)


                pen1.Width = 1
                ' The rectangle is hatched every 200 twips, stepping up from depth dyas + dybs to
                ' depth dyas.
                For i = (XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo - sgr0 * yo) To (XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo - yb0 * yo) Step -TwipsToPixelsX(200)
                    objGraphics.DrawLine(pen1, CInt(XZ1 / 2 + xlm / 2 * yo + 50), CInt(i), CInt(XZ1 / 2 + xlm / 2 * yo + 50 + ybase), CInt(i))

                Next

            End If
            If Option1.Checked Then
                ' The header at the top left shows the zone values in use, divided by 1000, with
                ' one to three decimals. It sits inside the ToolStripButton3 block, so it appears
                ' only together with the diagrams.
                objGraphics.DrawString("Ya = " & Format((dyas / 1000), "0.0##") & "м", shrift2, Brushes.Black, 5, 10)
                objGraphics.DrawString("Yb = " & Format((dybs / 1000), "0.0##") & "м", shrift2, Brushes.Black, 5, 25)
            Else
                objGraphics.DrawString("Ya' = " & Format((dyas_ / 1000), "0.0##") & "м", shrift2, Brushes.Black, 5, 10)
                objGraphics.DrawString("Yb' = " & Format((dybs_ / 1000), "0.0##") & "м", shrift2, Brushes.Black, 5, 25)
            End If
        End If
        If ToolStripButton3.Checked Or ToolStripButton4.Checked Or ToolStripButton5.Checked Then
            ' The dashed water line needs a diagram toggle, a nonzero ib_ugv and grunt.CheckBox4,
            ' and it lies at depth hugv. i_ton is how far its start sits left of the body's left
            ' edge. With ib_ugv = 1 or hugv = 0 it is -100*yo, so the line starts at the body's
            ' right edge. Otherwise the line starts 200 pixels left of the body.
            If Not ib_ugv = 0 And grunt.CheckBox4.Checked Then
                pen1.Width = 1
                pen1.Color = Color.DodgerBlue
                pen1.DashStyle = Drawing2D.DashStyle.Dash
                'linia pod vodoi
                If ib_ugv = 1 Or hugv = 0 Then
                    i_ton = -(sx - ys) * yo
                Else
                    i_ton = 200
                End If
                objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - xlm / 2 * yo - i_ton), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf - yfp + hugv) * yo), CInt(XZ1 / 2 + xlm / 2 * yo + 200), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf - yfp + hugv) * yo))
                ' With ib_ugv above 1 the label goes left of the body at depth hugv. Otherwise it
                ' goes to the right of the line.
                If ib_ugv > 1 Then
                    objGraphics.DrawString("УГВ", shrift2, Brushes.DodgerBlue, CInt(XZ1 / 2 - xlm / 2 * yo - 75), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + hugv * yo))
                Else
                    objGraphics.DrawString("УГВ", shrift2, Brushes.DodgerBlue, CInt(XZ1 / 2 + xlm / 2 * yo + 130), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf - yfp + hugv) * yo))
                End If
                pen1.Color = Color.Black
                pen1.DashStyle = Drawing2D.DashStyle.Solid
            End If
        End If
        If ToolStripButton4.Checked Then
            If Val(grunt._t1_6.Text) > 0 Then 'Вертикальная нагрузка от свайного фундамента, т/м.п : t1(6)
                ' On a flat surface the load is a box 30 pixels tall standing on the surface,
                ' starting Text20 units right of the body and Text21 units wide.
                If grunt.Check3.CheckState = CheckState.Unchecked Then
                    pen1.Width = 2
                    objGraphics.DrawRectangle(pen1, CInt(XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo - 30), CInt(Val(grunt.Text21.Text) * yo), CInt(30))
                    If Option1.Checked Then objGraphics.DrawString("Q2=" & grunt._t1_6.Text & "т/м2" & "  (b0=" & Format(Val(grunt.Text21.Text), "0") & " мм)", shrift, Brushes.Black, XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo + 20, XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo - 55)
                    ' For group 2 the load is shown divided by Form1.m_kf_nagr and rounded to whole
                    ' units.
                    If Option2.Checked Then objGraphics.DrawString("Q2=" & Format((Val(grunt._t1_6.Text) / Val(Form1.m_kf_nagr.Text)), "0") & "т/м2" & "  (b0=" & Format(Val(grunt.Text21.Text), "0") & " мм)", shrift, Brushes.Black, XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo + 20, XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo - 55)
                    ' Inside the box an arrow is drawn every 200 twips, starting one step from its
                    ' left end. Each arrow is a 30-pixel stem with two 7-pixel heads meeting at
                    ' the surface.
                    For i = XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo + TwipsToPixelsX(200) To XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo + Val(grunt.Text21.Text) * yo Step TwipsToPixelsX(200)
                        pen1.Width = 1
                        objGraphics.DrawLine(pen1, CInt(i), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo), CInt(i), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo - 30))
                        pen1.Width = 2
                        objGraphics.DrawLine(pen1, CInt(i), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo), CInt(i - 7), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo - 7))
                        objGraphics.DrawLine(pen1, CInt(i), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo), CInt(i + 7), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo - 7))
                    Next
                    pen1.Width = 1
                    If Val(grunt.Text20.Text) > 0 Then
                        objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys - xlm / 2) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo - 5), CInt(XZ1 / 2 - (ys - xlm / 2) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo - 65))
                        objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo - 30 - 5), CInt(XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo - 65))

                        objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys - xlm / 2) * yo - 10), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo - 55), CInt(XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo + 10), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo - 55))
                        objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys - xlm / 2) * yo - 5), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo - 50), CInt(XZ1 / 2 - (ys - xlm / 2) * yo + 5), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo - 60))

                        objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo - 5), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo - 50), CInt(XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo + 5), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo - 60))
                        objGraphics.DrawString(Format(Val(grunt.Text20.Text), "0"), shrift, Brushes.Black, XZ1 / 2 - (ys - xlm / 2) * yo + 10, XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo - 75)
                    End If
                Else
                    ' On a sloped surface the load line sits 30 pixels above the slope and uses
                    ' the same rise dy as the surface line drawn earlier.
                    dy = p1.ClientRectangle.Width - (XZ1 / 2 - (ys - xlm / 2) * yo)
                    dy = dy * Math.Tan(Val(grunt._t1_29.Text) / 180 * 3.1415)
                    objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys - xlm / 2) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo - 30), CInt(p1.ClientRectangle.Width), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo - dy - 30))
                    yton = XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo
                    pen1.Width = 2
                    ' The stems are lifted along the slope like the surface ticks, measured from
                    ' 20 pixels right of the body's edge. The pen width decides the heads. On the
                    ' first pass the width is 2, so that stem is thick, gets no heads, and the
                    ' width drops to 1. The else branch ends by setting 1 again, so every later
                    ' stem is thin and gets both heads.
                    For i = (XZ1 / 2 - (ys - xlm / 2) * yo) To p1.ClientRectangle.Width Step TwipsToPixelsX(200)
                        dy5s = dy * (i - 5 - (XZ1 / 2 - (ys - xlm / 2) * yo + 20)) / (p1.ClientRectangle.Width - (XZ1 / 2 - (ys - xlm / 2) * yo + 20))
                        dy1s = dy * (i - (XZ1 / 2 - (ys - xlm / 2) * yo + 20)) / (p1.ClientRectangle.Width - (XZ1 / 2 - (ys - xlm / 2) * yo + 20))
                        dy2s = dy * (i + 5 - (XZ1 / 2 - (ys - xlm / 2) * yo + 20)) / (p1.ClientRectangle.Width - (XZ1 / 2 - (ys - xlm / 2) * yo + 20))
                        objGraphics.DrawLine(pen1, i, yton - dy1s - 30, i, yton + 30 - dy1s - 30)
                        If pen1.Width = 2 Then
                            pen1.Width = 1
                        Else
                            pen1.Width = 2

                            objGraphics.DrawLine(pen1, i, yton + 30 - dy1s - 30, i - 7, yton + 30 - dy1s - 30 - 7)
                            objGraphics.DrawLine(pen1, i, yton + 30 - dy1s - 30, i + 7, yton + 30 - dy1s - 30 - 7)
                            pen1.Width = 1
                        End If

33:
                    Next
                    ' The load value is printed as typed in _t1_6, without the division used on
                    ' the flat surface.
                    objGraphics.DrawString("Q2=" & grunt._t1_6.Text & "т/м2", shrift, Brushes.Black, (XZ1 / 2 - (ys - xlm / 2) * yo), (XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo - 60))


                End If
            End If
        End If
        If ToolStripButton5.Checked Then
            pen1.Width = 1
            ' The vertical dimension sits 57 pixels left of the body. It has extension lines at
            ' the top, at depth yf + ip1y and at depth yf + ip1y + ihz_public_, and slash ticks at
            ' those depths and at depth Val(TextBox1). It carries three figures: ihz_public_,
            ' visota + ip1y (which equals ihz_public), and yf - visota (which is Val(TextBox1)),
            ' placed midway between the surface and that depth.
            objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - xlm / 2 * yo - 10), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y + ihz_public_) * yo), CInt(XZ1 / 2 - xlm / 2 * yo - 70), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y + ihz_public_) * yo))
            objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - xlm / 2 * yo - 10), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo), CInt(XZ1 / 2 - xlm / 2 * yo - 70), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo))
            objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - xlm / 2 * yo - 57), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y + ihz_public_) * yo + 10), CInt(XZ1 / 2 - xlm / 2 * yo - 57), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo - 10))

            objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys + xsm - xlm / 2) * yo - 10), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo), CInt(XZ1 / 2 - xlm / 2 * yo - 70), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo))
            objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - xlm / 2 * yo - 57 - 5), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y + ihz_public_) * yo - 5), CInt(XZ1 / 2 - xlm / 2 * yo - 57 + 5), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y + ihz_public_) * yo + 5))
            objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - xlm / 2 * yo - 57 - 5), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo - 5), CInt(XZ1 / 2 - xlm / 2 * yo - 57 + 5), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo + 5))
            objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - xlm / 2 * yo - 57 - 5), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - visota * yo - 5), CInt(XZ1 / 2 - xlm / 2 * yo - 57 + 5), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - visota * yo + 5))
            objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - xlm / 2 * yo - 57 - 5), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo - 5), CInt(XZ1 / 2 - xlm / 2 * yo - 57 + 5), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + 5))


            objGraphics.DrawString(Format(ihz_public_, "0"), shrift, Brushes.Black, XZ1 / 2 - xlm / 2 * yo - 50, XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y + ihz_public_) * yo - 15)
            objGraphics.DrawString(Format(visota + ip1y, "0"), shrift, Brushes.Black, XZ1 / 2 - xlm / 2 * yo - 50, XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + (yf + ip1y) * yo - 30)
            objGraphics.DrawString(Format(yf - visota, "0"), shrift, Brushes.Black, XZ1 / 2 - xlm / 2 * yo - 50, (XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - visota * yo + (XZ2 / 2 - (yf + ip1y + xma) / 2 * yo)) / 2)
56:
            ' With a slope set, a dotted horizontal at the surface level runs from the body to the
            ' picture edge as the slope's base line. The angle value is printed after it, followed
            ' by a small 4-pixel circle.
            If grunt.Check3.CheckState = CheckState.Checked And Val(grunt._t1_29.Text) > 0 Then
                pen1.DashStyle = Drawing2D.DashStyle.Dot
                objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys - xlm / 2) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo), CInt(p1.ClientRectangle.Width), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo))
                objGraphics.DrawString("p=" & Format(Val(grunt._t1_29.Text), "0.0##"), shrift, Brushes.Black, p1.ClientRectangle.Width - 70, XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo + 5)
                pen1.DashStyle = Drawing2D.DashStyle.Solid
                objGraphics.DrawEllipse(pen1, CInt(p1.ClientRectangle.Width - 70 + 40), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo + 5), CInt(4), CInt(4))
            End If
        End If

        'ugol povorota pogruzoi. ploshadke
        If ToolStripButton7.Checked And Val(grunt._t1_6.Text) > 0 Then
            p1.ForeColor = Color.Black
            pen1.Color = Color.Black
            pen1.Width = 1
            pen1.DashStyle = Drawing2D.DashStyle.Dot
            ' W is a drop in pixels and vs1, no longer needed as a margin, is the sideways offset
            ' tan(angle) × W. So deeg, deegs1 and deegs2 are angles from the vertical in radians,
            ' and the header converts deegs1 and deegs2 with 180/π. Example: 0.5 rad and W = 100
            ' give vs1 ≈ 55. This pair of rays leaves the body's right edge at the surface and
            ' goes to the drawing's bottom and to depth dyas.
            W = (yfp + ip1y) * yo
            vs1 = Math.Tan(deeg) * W
            objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys - xlm / 2) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo), CInt(XZ1 / 2 - (ys - xlm / 2) * yo + vs1), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo + W))
            If Option1.Checked Then
                W = dyas * yo
            Else
                W = dyas_ * yo
            End If
            vs1 = Math.Tan(deeg) * W
            objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys - xlm / 2) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo), CInt(XZ1 / 2 - (ys - xlm / 2) * yo + vs1), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo + W))
            'визуализация Э0

            If Option1.Checked Then
                ' Rays from the load's left end lean back toward the body by deegs1 (Option1) or
                ' deegs2. One goes 50 pixels past depth dyas, with its label and a short vertical
                ' under its foot. The other goes to depth dyas, and its offset vs1 is kept for the
                ' lines that follow.
                W = dyas * yo + 50
                vs1 = Math.Tan(deegs1) * W
            Else
                W = dyas_ * yo + 50
                vs1 = Math.Tan(deegs2) * W
            End If
            objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo), CInt(XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo - vs1), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo + W))
            If Option1.Checked Then
                W = dyas * yo
                vs1 = Math.Tan(deegs1) * W
            Else
                W = dyas_ * yo
                vs1 = Math.Tan(deegs2) * W
            End If
            objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo), CInt(XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo - vs1), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo + W))
            objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo - vs1), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo + W), CInt(XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo - vs1), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo + W + 50))

            If Option1.Checked Then
                objGraphics.DrawString("Э0'", shrift, Brushes.Black, XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo - vs1 + 10 - 45, XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo + W + 50 - 10)
            Else
                objGraphics.DrawString("Э0''", shrift, Brushes.Black, XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo - vs1 + 10 - 45, XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo + W + 50 - 10)
            End If
            If Option1.Checked Then
                objGraphics.DrawString("Э0' = " & Format(deegs1 * 180 / 3.141592654, "0.0##") & "(градус)", shrift2, Brushes.Black, 5, 55)
            Else
                objGraphics.DrawString("Э0'' = " & Format(deegs2 * 180 / 3.141592654, "0.0##") & "(градус)", shrift2, Brushes.Black, 5, 55)
            End If


            ' The load's right end gets the mirror ray to depth dyas, and a horizontal joins the
            ' two feet to close the zone under the load.
            objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo + Val(grunt.Text21.Text) * yo), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo), CInt(XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo + Val(grunt.Text21.Text) * yo + vs1), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo + W))
            objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo - vs1), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo + W), CInt(XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo + Val(grunt.Text21.Text) * yo + vs1), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo + W))

            ' When dyas + dybs + 1 still fits within the drawing height ip1y + yfp, the right side
            ' continues dybs deeper. It leans back by hbet1 = tan(angle) × dhbet1, and a
            ' horizontal then runs from there to 15 pixels right of the body.
            If ((Option1.Checked = True) And (dyas + dybs + 1 <= ip1y + yfp)) Or ((Option2.Checked = True) And (dyas_ + dybs_ + 1 <= ip1y + yfp)) Then
                If Option1.Checked Then
                    dhbet1 = dybs * yo
                    hbet1 = Math.Tan(deegs1) * dhbet1
                Else
                    dhbet1 = dybs_ * yo
                    hbet1 = Math.Tan(deegs2) * dhbet1
                End If
                objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo + Val(grunt.Text21.Text) * yo + vs1), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo + W), CInt(XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo + Val(grunt.Text21.Text) * yo + vs1 - hbet1), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo + W + dhbet1))
                objGraphics.DrawLine(pen1, CInt(XZ1 / 2 - (ys - xlm / 2) * yo + Val(grunt.Text20.Text) * yo + Val(grunt.Text21.Text) * yo + vs1 - hbet1), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo + W + dhbet1), CInt(XZ1 / 2 + xlm / 2 * yo + 50 - 35), CInt(XZ2 / 2 - (yf + ip1y + xma) / 2 * yo + yf * yo - yfp * yo + W + dhbet1))
            End If
        End If


        ' Only a call that gets this far replaces the picture on show.
        p1.Image = MyImage
        Exit Sub
err_:
9:
        b_errs = True
        ' Err.Description is added to the message so the kind of failure, such as an overflow or a
        ' bad conversion, can be seen.
        MsgBox("Ошибка отрисовки. Проверьте корректность заданных исходных данных. " & Err.Description, vbCritical, "Ошибка")
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        On Error GoTo error_handler
        ' Because the clipboard is cleared first, a failed SetImage leaves it empty rather than
        ' holding older content. Any failure in either call shows the message instead of being
        ' raised.
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetImage(p1.Image)
        On Error GoTo 0

        Exit Sub
error_handler:
1:
        MsgBox("Ошибка копирования в буфер обмена!", vbExclamation, "Сообщение")
        On Error GoTo 0
    End Sub


    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        ' This preset shows the layer boundaries and the dimensions only.
        ToolStripButton1.Checked = False
        ToolStripButton3.Checked = False
        ToolStripButton4.Checked = True
        ToolStripButton5.Checked = True
        ToolStripButton7.Checked = False
        ris()
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        ' This preset shows the pressure diagrams, the layer boundaries and the angle rays.
        ' Timer1_Tick uses it for both options.
        ToolStripButton1.Checked = False
        ToolStripButton3.Checked = True
        ToolStripButton4.Checked = True
        ToolStripButton5.Checked = False
        ToolStripButton7.Checked = True

        ris()
    End Sub

    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        ' This preset shows marker 1 alone.
        ToolStripButton1.Checked = True
        ToolStripButton3.Checked = False
        ToolStripButton4.Checked = False
        ToolStripButton5.Checked = False
        ToolStripButton7.Checked = False
        ris()
    End Sub


    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        ' Each click zooms in by 0.1. The bound is tested before adding, so the factor stops at
        ' the first value at or above 2. Positions are XZ1/2 or XZ2/2 plus multiples of yo, so the
        ' drawing grows about the picture's centre.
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


    Private Sub Form_kr_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated

        ' The picture is redrawn on every activation, so changes made in grunt show when switching
        ' back; not on the one that closing ris's error message brings, or the message would come
        ' back at once.
        If b_errs Then b_errs = False : Exit Sub
        ris()
    End Sub

    Private Sub Form_kr_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Closing is turned into hiding, which keeps this instance and its settings and returns
        ' focus to grunt. The form really closes only after Text1 has been set to "end".
        If Text1.Text <> "end" Then
            e.Cancel = True
            Me.Visible = False
            grunt.Activate()
        End If

    End Sub

    Private Sub Form_kr_Load(sender As Object, e As EventArgs) Handles Me.Load
        IsInitializing = True
    End Sub


    ''' <summary>
    ''' This starts as False and becomes True in Form_kr_Load. The Resize and option handlers return
    ''' at once while it is False, so nothing they handle is drawn before Load.
    ''' </summary>
    Private IsInitializing As Boolean = False
    Private b_errs As Boolean
    Private Sub Form_kr_Resize(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

        If Not IsInitializing Then Return

        ' The minimum size is 8100 × 6660 twips, or 540 × 444 pixels at 96 DPI. Setting Width or
        ' Height here raises Resize again, and that nested call lays out and redraws before this
        ' one carries on.
        If PixelsToTwipsX(Me.Width) < 8100 Then

            Me.Width = TwipsToPixelsX(8100)

        End If

        If PixelsToTwipsY(Me.Height) < 6660 Then
            Me.Height = TwipsToPixelsY(6660)
        End If
        ' Frame1 and p1 follow the form with fixed twip margins, except p1's height, which is the
        ' form height less 130 pixels. The redraw that follows is needed because ris takes its
        ' scale from p1's client size.
        Frame1.Width = (TwipsToPixelsX((PixelsToTwipsX((Me.Width))) - 390))
        p1.Width = TwipsToPixelsX((PixelsToTwipsX((Me.Width))) - 660)
        Frame1.Height = TwipsToPixelsY((PixelsToTwipsY((Me.Height))) - 750)
        p1.Height = Me.Height - 130
        ris()
    End Sub


    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1.CheckedChanged
        If Not IsInitializing Then Return
        ' CheckedChanged fires on both buttons when the selection moves. Testing Checked keeps it
        ' to one redraw per switch, from the button that became checked.
        If eventSender.Checked Then

            ris()
        End If
    End Sub
    Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option2.CheckedChanged
        If Not IsInitializing Then Return
        If eventSender.Checked Then

            ris()
        End If
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click

        ' Each toolbar handler only redraws, because ris reads the buttons' Checked states itself.
        ris()
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs)

        ris()
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click

        ris()
    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click

        ris()
    End Sub

    Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click

        ris()
    End Sub

    Private Sub ToolStripButton6_Click(sender As Object, e As EventArgs)

        ris()
    End Sub

    Private Sub ToolStripButton7_Click(sender As Object, e As EventArgs) Handles ToolStripButton7.Click

        ris()
    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        ' The timer is one-shot. It turns itself off first and i_gra is cleared at the end, so the
        ' chosen preset runs once. Setting Option1 or Option2 before the preset means the diagrams
        ' use that option. The option change can already redraw once through its CheckedChanged
        ' handler before the preset draws again.
        Timer1.Enabled = False
        If i_gra = 1 Then

            Command2_Click(Command2, New System.EventArgs)
        End If
        If i_gra = 2 Then
            Option1.Checked = True
            Command3_Click(Command3, New System.EventArgs)
        End If
        If i_gra = 3 Then
            Option2.Checked = True
            Command3_Click(Command3, New System.EventArgs)
        End If
        If i_gra = 4 Then
            Option1.Checked = True
            Command4_Click(Command4, New System.EventArgs)
        End If
        i_gra = 0

    End Sub
End Class
