' Validates the form's input fields before a calculation runs, reading each numeric field through
' Val, so empty or non-numeric text counts as 0. The checks run in a fixed order, and the first
' failure shows a critical message box, sets ierr to 1 and leaves. ierr is only ever set, never
' cleared, so the caller has to reset it beforehand and test it afterwards. Geometry checks gated
' on itr = 0 are skipped when itr is nonzero. The one side effect besides ierr is that Text21 may
' be filled with "1".
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

    Private Sub proverka()
        Dim nAnswer As Short 'окно вопрос

        ''''''''''''''''''''ЗАЩИТЫ'''''''''''''''''''''

        'проверка что бы верма не была рядом со стенкой
        If Val(t1(0).Text) - Val(Text1(20).Text) / 100 * 2 < 0.05 And itr = 0 Then
            nAnswer = MsgBox("Слишком тонкая стенка при заданном значении а !", MsgBoxStyle.Critical, "Ошибка")
            ierr = 1
            Exit Sub
        End If
        If Val(t1(4).Text) - Val(Text1(20).Text) / 100 * 2 < 0.05 And itr = 0 Then
            nAnswer = MsgBox("Слишком тонкая плита при заданном значении а !", MsgBoxStyle.Critical, "Ошибка")
            ierr = 1
            Exit Sub
        End If

        ' This applies only when the relevant height is positive: t1(20) if Check2 is checked,
        ' t1(19) if it is not.
        If Val(t1(18).Text) - Val(Text1(20).Text) / 100 * 2 < 0.05 And itr = 0 And ((Check2.CheckState = 1 And Val(t1(20).Text) > 0) Or (Check2.CheckState = 0 And Val(t1(19).Text) > 0)) Then
            nAnswer = MsgBox("Слишком тонкий зуб при заданном значении а !", MsgBoxStyle.Critical, "Ошибка")
            ierr = 1
            Exit Sub
        End If

        'проверка на заполнение коэффициента трения
        If Val(t1(12).Text) <= 0 And m_trenie.Enabled Then
            nAnswer = MsgBox("Задайте коэффициент трения !", MsgBoxStyle.Critical, "Ошибка")
            ierr = 1
            Exit Sub
        End If

        If (Check3.CheckState = 1) Then
            ' t1(29) has to be strictly less than both t1(11) and t1(26); equality also fails.
            If ((Val(t1(29).Text) >= Val(t1(11).Text) Or (Val(t1(29).Text) >= Val(t1(26).Text)))) Then
                nAnswer = MsgBox("Значения угла ро должно быть меньше значение угла ф'!", MsgBoxStyle.Critical, "Ошибка")
                ierr = 1
                Exit Sub
            End If
        End If

        'если выбрано линейное нагружение и зуб расположен в точке приложения Q2
        If lin1.Checked And Val(t1(20).Text) > 0 And Check2.CheckState = 0 Then
            ' At least 0.1 has to remain from t1(7) after subtracting t1(17) and t1(18).
            If Val(t1(7).Text) - Val(t1(17).Text) - Val(t1(18).Text) < 0.1 Then
                nAnswer = MsgBox("Разместите зуб у стены правее !", MsgBoxStyle.Critical, "Ошибка")
                ierr = 1
                Exit Sub
            End If
        End If

        ' The right-hand value is t1(8) - t1(7) - t1(0); e.g. 3, 1 and 0.4 give 1.6, and since
        ' 1.0001 < 1.6 the check fails. The 0.0001 lets equal values pass.
        If Val(t1(7).Text) + 0.0001 < Val(t1(8).Text) - Val(t1(7).Text) - Val(t1(0).Text) Then
            nAnswer = MsgBox("Вылет плитной части справа должен быть больше вылета плитной слева!", MsgBoxStyle.Critical, "Ошибка")
            ierr = 1
            Exit Sub
        End If

        ' Either t1(27) or t1(28) above 7 rejects the input.
        If Val(t1(28).Text) > 7 Or Val(t1(27).Text) > 7 Then
            nAnswer = MsgBox("Задано завышенное значение удельного сцепления!", MsgBoxStyle.Critical, "Ошибка")
            ierr = 1
            Exit Sub
        End If

        If Val(t1(1).Text) < Val(t1(3).Text) Then
            nAnswer = MsgBox("Значение высоты грунтового слоя справа превышает вертикальную часть стены !", MsgBoxStyle.Critical, "Ошибка")
            ierr = 1
            Exit Sub
        End If
        'Проверка класса бетона при отсутствии его выбора в разделе армировании
        If Val(Text2(25).Text) = 0 And m_q_opt.Checked And i_krepy = 0 Then
            nAnswer = MsgBox("Не задано значение Rbt ! Задайте класс бетона в разделе армирования!", MsgBoxStyle.Critical, "Ошибка")
            ierr = 1
            Exit Sub
        End If
        'Проверка значения а для арматуры
        If Val(Text1(20).Text) = 0 Then
            nAnswer = MsgBox("Не задано значение a для арматуры !", MsgBoxStyle.Critical, "Ошибка")
            ierr = 1
            Exit Sub
        End If

        If Val(t1(10).Text) <= 0 Then
            nAnswer = MsgBox("Количество грунтовых слоев должно быть положительным !", MsgBoxStyle.Critical, "Ошибка")
            ierr = 1
            Exit Sub
        End If

        ' The length is only required when t1(10) is greater than 1.
        If Val(t1(22).Text) <= 0 And Val(t1(10).Text) > 1 Then
            nAnswer = MsgBox("Задайте длину подпорной стены !", MsgBoxStyle.Critical, "Ошибка")
            ierr = 1
            Exit Sub
        End If

        If Val(t1(2).Text) >= Val(t1(3).Text) Then
            nAnswer = MsgBox("Значение высоты грунтового слоя слева должно быть меньше чем справа !", MsgBoxStyle.Critical, "Ошибка")
            ierr = 1
            Exit Sub
        End If

        ' This has to come before the next check: for this combination Text21 is filled with "1",
        ' so the Q2 width check below passes.
        If (Val(t1(6).Text) = 0 And Check3.CheckState = 0 And (Combo3.SelectedIndex = 4)) Then Text21.Text = "1"
        If Val(Text21.Text) = 0 And Check3.CheckState = 0 Then
            nAnswer = MsgBox("Задайте ширину приложения нагрузки Q2 !", MsgBoxStyle.Critical, "Ошибка")
            ierr = 1
            Exit Sub
        End If

        If itr = 0 Then
            If Val(t1(0).Text) = 0 Then
                nAnswer = MsgBox("Задайте толщину стены !", MsgBoxStyle.Critical, "Ошибка")
                ierr = 1
                Exit Sub
            End If

            If Val(t1(4).Text) = 0 Then
                nAnswer = MsgBox("Задайте толщину подошвы !", MsgBoxStyle.Critical, "Ошибка")
                ierr = 1
                Exit Sub
            End If

            If Val(t1(7).Text) = 0 Then
                nAnswer = MsgBox("Задайте вылет стены !", MsgBoxStyle.Critical, "Ошибка")
                ierr = 1
                Exit Sub
            End If

            ' The 1e-9 tolerance keeps sums that equal t1(8) only up to floating-point rounding
            ' from being rejected.
            If (Val(t1(0).Text) + Val(t1(7).Text)) > (Val(t1(8).Text) + 0.000000001) And itr = 0 Then
                nAnswer = MsgBox("Ошибка ! b+B1 > B !", MsgBoxStyle.Critical, "Ошибка")
                ierr = 1
                Exit Sub
            End If
        End If

        If Check2.CheckState = 0 Then
            ' This must run before the arctangent below, so t1(17) is nonzero when it is used as a
            ' divisor.
            If Val(t1(17).Text) = 0 Then
                nAnswer = MsgBox("Задайте привязку зуба !", MsgBoxStyle.Critical, "Ошибка")
                ierr = 1
                Exit Sub
            End If

            ' The angle t1(11) is in degrees and is converted to radians. E.g. t1(19) = 0.5 and
            ' t1(17) = 1 give atan 0.5 ≈ 0.464 rad, which is below 30° ≈ 0.524 rad, so it passes.
            ' A zero t1(19) gives 0 here and is caught two checks later.
            If System.Math.Atan(Val(t1(19).Text) / Val(t1(17).Text)) > (Val(t1(11).Text) * 3.141592654 / 180) Then
                nAnswer = MsgBox("Значение arctng (hz/bz1) > Угла фI' ! Измените геометрию зуба во избежание увеличения активного давления !", MsgBoxStyle.Critical, "Ошибка")
                ierr = 1
                Exit Sub
            End If

            If Val(t1(18).Text) = 0 Then
                nAnswer = MsgBox("Задайте толщину зуба !", MsgBoxStyle.Critical, "Ошибка")
                ierr = 1
                Exit Sub
            End If

            If Val(t1(19).Text) = 0 Then
                nAnswer = MsgBox("Задайте высоту зуба !", MsgBoxStyle.Critical, "Ошибка")
                ierr = 1
                Exit Sub
            End If

        End If

        ' This fails only when tb1 is below t1(3) + t1(4) and tb2 or tb3 is not positive; if both
        ' are positive, a low tb1 is accepted.
        If Val(tb1.Text) < (Val(t1(3).Text) + Val(t1(4).Text)) And (Val(tb2.Text) <= 0 Or Val(tb3.Text) <= 0) Then
            nAnswer = MsgBox("УГВ выше подошвы стены. Задайте значение YI' и YII' для грунта ниже УГВ с учетом взвешивающего действия воды!", MsgBoxStyle.Critical, "Ошибка")
            ierr = 1
            Exit Sub
        End If

    End Sub

End Class
