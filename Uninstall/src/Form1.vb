''' <summary>
''' The uninstaller's start form. Its button opens Form2, which removes the product as it loads;
''' Form2 hides this form and closes it at the end, and closing it ends the program.
''' </summary>
Partial Public Class Form1
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        F1 = Me
    End Sub

    Private Sub Кнопка_удалить(sender As Object, e As EventArgs) Handles Button1.Click
        Form2.Show()
    End Sub
End Class
