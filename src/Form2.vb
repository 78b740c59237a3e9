''' <summary>
''' Shows one duct's weight: thickness and length come from editable lists, and the button computes
''' with the duct kind Form1 last stored.
''' </summary>
Public Class Form2
    Inherits Form
    Friend TextBox1 As New TextBox, ComboBox1, ComboBox2 As New ComboBox
    Sub New()
        Text = "单根风管重量" : Size = New Size(380, 160)
        Form1.Row(Me, "钢板厚度(mm)", ComboBox1, 10, 10)
        Form1.Row(Me, "长度(mm)", ComboBox2, 10, 40)
        Form1.Row(Me, "重量(kg)", TextBox1, 10, 70, Sub() zhongliangjisuan(guandaoleixing))
        ComboBox1.Items.AddRange({"0.5", "0.75", "1", "1.2", "1.5", "2"})
        ComboBox2.Items.AddRange({"1000", "1500", "2000", "3000"})
    End Sub
End Class
