''' <summary>
''' Duct calculations that read inputs from Form1 and Form2 controls, compute a result and write it
''' straight back into another control. Most subs take a selector k that picks which field is the
''' unknown: the other fields supply the inputs and that field gets the result. Each sub except the
''' last has On Error Resume Next, so a failed conversion or division skips its step and a target
''' may stay unchanged or receive a partial value.
''' </summary>
Module 计算函数
    Public guandaoleixing As Integer
    '计算单个重量
    Public Sub zhongliangjisuan(ByVal k As Integer)
        On Error Resume Next
        If k = 1 Then
            ' Weight of a round duct: TextBox4 × 3.14 × both combo values × 7.85 / 1000000. For
            ' example, 500, 1000 and 1 give 12.32.
            Form2.TextBox1.Text = Format(Form1.TextBox4.Text * 3.14 * Form2.ComboBox1.Text * Form2.ComboBox2.Text * 7.85 / 1000000, "0.00")
        End If
        If k = 2 Then
            ' For a rectangular duct, the perimeter (TextBox7 + TextBox8) × 2 replaces the
            ' diameter × 3.14. Val turns blank or non-numeric text into 0.
            Form2.TextBox1.Text = Format(((Val(Form1.TextBox7.Text) + Val(Form1.TextBox8.Text)) * 2 * Form2.ComboBox1.Text * Form2.ComboBox2.Text * 7.85 / 1000000), "0.00")
        End If
    End Sub
    '风量转换模块
    Public Sub fengliangzhuanhuan(ByVal k As Integer)
        On Error Resume Next
        Dim a, b, c, d As Integer
        ' b is fixed at 0, so each branch scales by (d + 273) / 273. All four variables are
        ' Integer, so results are rounded to whole numbers: a = 1000 and d = 20 gives 1073.
        b = 0
        If k = 1 Then
            a = Form1.TextBox1.Text
            d = Form1.TextBox2.Text
            c = a * (d + 273) / (b + 273)
            Form1.TextBox3.Text = c
        End If
        If k = 2 Then
            c = Form1.TextBox3.Text
            d = Form1.TextBox2.Text
            a = c * (b + 273) / (d + 273)
            Form1.TextBox1.Text = a
        End If
        If k = 3 Then
            a = Form1.TextBox1.Text
            c = Form1.TextBox3.Text
            ' This is the k = 1 formula solved for d.
            d = c * (b + 273) / a - 273
            Form1.TextBox2.Text = d
        End If
    End Sub
    '圆形风道
    Public Sub yuanxingguandao(ByVal k As Integer)
        On Error Resume Next
        Dim a, c As Integer, b As Double
        If k = 1 Then
            a = Form1.TextBox6.Text
            b = Form1.TextBox5.Text
            ' c = 18.8 × √(a / b). For example, a = 3600 and b = 10 gives 356.7, which is stored
            ' as 357. The other branches invert this formula.
            c = 18.8 * (a / b) ^ 0.5
            Form1.TextBox4.Text = c
        End If
        If k = 2 Then
            a = Form1.TextBox6.Text
            c = Form1.TextBox4.Text
            b = a / (c / 18.8) ^ 2
            Form1.TextBox5.Text = b
        End If
        If k = 3 Then
            c = Form1.TextBox4.Text
            b = Form1.TextBox5.Text
            a = b * (c / 18.8) ^ 2
            Form1.TextBox6.Text = a
        End If
    End Sub
    '矩形风道
    Public Sub juxingguandao(ByVal k As Integer)
        On Error Resume Next
        Dim a, c, d As Integer, b As Double
        If k = 1 Then
            a = Form1.TextBox10.Text
            b = Form1.TextBox9.Text
            d = Form1.TextBox7.Text
            ' a / 3600 / b / d × 1000000. For example, a = 3600, b = 5 and d = 500 gives 400.
            ' Branches 2 to 4 rearrange the same relation.
            c = a / 3600 / b / d * 1000000
            Form1.TextBox8.Text = c
        End If
        If k = 2 Then
            a = Form1.TextBox10.Text
            b = Form1.TextBox9.Text
            c = Form1.TextBox8.Text
            d = a / 3600 / b / c * 1000000
            Form1.TextBox7.Text = d
        End If
        If k = 3 Then
            a = Form1.TextBox10.Text
            c = Form1.TextBox8.Text
            d = Form1.TextBox7.Text
            b = a / 3600 / d / c * 1000000
            Form1.TextBox9.Text = b
        End If
        If k = 4 Then
            b = Form1.TextBox9.Text
            c = Form1.TextBox8.Text
            d = Form1.TextBox7.Text
            a = b * 3600 * (d * c / 1000000)
            Form1.TextBox10.Text = a
        End If
    End Sub
    '多机多管计算
    Public Sub duojiguandao()
        On Error Resume Next
        Dim a, b As Integer, c As Double
        b = 0
        ' Adds up the combo values whose boxes are ticked. CheckBox10 goes with ComboBox9.
        If Form1.CheckBox1.Checked = True Then
            b = b + Form1.ComboBox1.Text
        End If
        If Form1.CheckBox2.Checked = True Then
            b = b + Form1.ComboBox2.Text
        End If
        If Form1.CheckBox3.Checked = True Then
            b = b + Form1.ComboBox3.Text
        End If
        If Form1.CheckBox4.Checked = True Then
            b = b + Form1.ComboBox4.Text
        End If
        If Form1.CheckBox5.Checked = True Then
            b = b + Form1.ComboBox5.Text
        End If
        If Form1.CheckBox6.Checked = True Then
            b = b + Form1.ComboBox6.Text
        End If
        If Form1.CheckBox7.Checked = True Then
            b = b + Form1.ComboBox7.Text
        End If
        If Form1.CheckBox8.Checked = True Then
            b = b + Form1.ComboBox8.Text
        End If
        If Form1.CheckBox10.Checked = True Then
            b = b + Form1.ComboBox9.Text
        End If
        Form1.TextBox21.Text = b
        c = Form1.TextBox12.Text
        ' This is the same formula as the round-duct sizing, using the summed value b.
        a = 18.8 * (b / c) ^ 0.5
        Form1.TextBox11.Text = a

    End Sub
    '第2页管道计算重量
    Public Sub duojiguandaojisuan(ByVal a As Integer, ByVal b As Double, ByVal c As Integer, ByVal d As Integer)
        Dim g As Double
        ' Writes the weight of row d into column 6.
        Form1.DataGridView1.Rows(d).Cells(6).Value = Format(a * 3.14 * b * c * 7.85 / 1000000, "0.00")
        ' Re-adds column 6 across every row, so the total label always matches the grid.
        For ss = 0 To Form1.DataGridView1.RowCount - 1
            g += Form1.DataGridView1.Rows(ss).Cells(6).Value
        Next
        Form1.Label40.Text = "合计总重：" & g & " kg"
    End Sub

End Module
