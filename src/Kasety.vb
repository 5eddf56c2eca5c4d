Public Class Kasety

    ''' <summary>
    ''' Reads the settings and the messages of the chosen language, then shows the two title
    ''' lines.
    ''' </summary>
    Private Sub Kasety_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Czytaj_cfg()
        Czytaj_Msg()
        Me.Text3_0.Text = Nagl4
        Me.Text4.Text = Nagl6
    End Sub

    Private Sub cmdTytul_Click(sender As System.Object, e As System.EventArgs) Handles cmdTytul.Click
        BP2_Pla_Tytul.ShowDialog()
    End Sub

    ''' <summary>
    ''' Writes the printout header to Wydruk.txt in the program's folder.
    ''' </summary>
    Private Sub cmdDrukuj_Click(sender As System.Object, e As System.EventArgs) Handles cmdDrukuj.Click
        kan = New StreamWriter(Application.StartupPath & "\Wydruk.txt")
        Glowka()
        kan.Close()
    End Sub

    ''' <summary>
    ''' Saves the settings, so the next start reads the lines set in this one.
    ''' </summary>
    Private Sub Kasety_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Zapisz_cfg()
        Zapisz_Jezyk()
    End Sub

End Class
