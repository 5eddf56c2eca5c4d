''' <summary>
''' Edits the two header strings kept in the shared Nagl4 and Nagl6: loading fills the text boxes
''' from them, Command2 and Command3 each clear one box, and cmdDalej_0 writes both boxes back to
''' those variables and to Kasety's fields, then closes.
''' </summary>
Public Class BP2_Pla_Tytul

    Private Sub BP2_Pla_Tytul_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Text1_0.Text = Nagl4
        Me.Text1_1.Text = Nagl6
        Me.cmdDalej_0.Text = Msgtxt(47)
    End Sub

    Private Sub Command2_Click(sender As System.Object, e As System.EventArgs) Handles Command2.Click
        Me.Text1_0.Text = ""
    End Sub

    Private Sub Command3_Click(sender As System.Object, e As System.EventArgs) Handles Command3.Click
        Me.Text1_1.Text = ""
    End Sub


    Private Sub cmdDalej_0_Click(sender As System.Object, e As System.EventArgs) Handles cmdDalej_0.Click
        Nagl4 = Me.Text1_0.Text
        Nagl6 = Me.Text1_1.Text
        Kasety.Text3_0.Text = Me.Text1_0.Text
        Kasety.Text4.Text = Me.Text1_1.Text
        Me.Close()
    End Sub

End Class
