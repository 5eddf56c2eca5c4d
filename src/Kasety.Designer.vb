<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Kasety
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Text3_0 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.cmdTytul = New System.Windows.Forms.Button()
        Me.cmdDrukuj = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Text3_0
        '
        Me.Text3_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Text3_0.Location = New System.Drawing.Point(12, 12)
        Me.Text3_0.Name = "Text3_0"
        Me.Text3_0.ReadOnly = True
        Me.Text3_0.Size = New System.Drawing.Size(386, 22)
        Me.Text3_0.TabIndex = 0
        '
        'Text4
        '
        Me.Text4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Text4.Location = New System.Drawing.Point(12, 44)
        Me.Text4.Name = "Text4"
        Me.Text4.ReadOnly = True
        Me.Text4.Size = New System.Drawing.Size(386, 22)
        Me.Text4.TabIndex = 1
        '
        'cmdTytul
        '
        Me.cmdTytul.Location = New System.Drawing.Point(12, 80)
        Me.cmdTytul.Name = "cmdTytul"
        Me.cmdTytul.Size = New System.Drawing.Size(120, 30)
        Me.cmdTytul.TabIndex = 2
        Me.cmdTytul.Text = "Tytuł wydruku"
        Me.cmdTytul.UseVisualStyleBackColor = True
        '
        'cmdDrukuj
        '
        Me.cmdDrukuj.Location = New System.Drawing.Point(278, 80)
        Me.cmdDrukuj.Name = "cmdDrukuj"
        Me.cmdDrukuj.Size = New System.Drawing.Size(120, 30)
        Me.cmdDrukuj.TabIndex = 3
        Me.cmdDrukuj.Text = "Drukuj"
        Me.cmdDrukuj.UseVisualStyleBackColor = True
        '
        'Kasety
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(410, 122)
        Me.Controls.Add(Me.cmdDrukuj)
        Me.Controls.Add(Me.cmdTytul)
        Me.Controls.Add(Me.Text4)
        Me.Controls.Add(Me.Text3_0)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Kasety"
        Me.Text = "Kasety"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Text3_0 As System.Windows.Forms.TextBox
    Friend WithEvents Text4 As System.Windows.Forms.TextBox
    Friend WithEvents cmdTytul As System.Windows.Forms.Button
    Friend WithEvents cmdDrukuj As System.Windows.Forms.Button
End Class
