<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.BtnUpdateImages = New System.Windows.Forms.Button()
        Me.BtnUpdateFocus = New System.Windows.Forms.Button()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.BtnDeleteFocus = New System.Windows.Forms.Button()
        Me.BrandList = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'BtnUpdateImages
        '
        Me.BtnUpdateImages.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnUpdateImages.Location = New System.Drawing.Point(292, 452)
        Me.BtnUpdateImages.Name = "BtnUpdateImages"
        Me.BtnUpdateImages.Size = New System.Drawing.Size(254, 68)
        Me.BtnUpdateImages.TabIndex = 18
        Me.BtnUpdateImages.Text = "Download Images " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(may take a few minutes)"
        Me.BtnUpdateImages.UseVisualStyleBackColor = True
        '
        'BtnUpdateFocus
        '
        Me.BtnUpdateFocus.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnUpdateFocus.Location = New System.Drawing.Point(20, 452)
        Me.BtnUpdateFocus.Name = "BtnUpdateFocus"
        Me.BtnUpdateFocus.Size = New System.Drawing.Size(254, 68)
        Me.BtnUpdateFocus.TabIndex = 17
        Me.BtnUpdateFocus.Text = "Download latest version of Focus"
        Me.BtnUpdateFocus.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(20, 233)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(254, 213)
        Me.TextBox2.TabIndex = 16
        Me.TextBox2.Text = resources.GetString("TextBox2.Text")
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(20, 12)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(254, 215)
        Me.TextBox1.TabIndex = 15
        Me.TextBox1.Text = resources.GetString("TextBox1.Text")
        '
        'BtnDeleteFocus
        '
        Me.BtnDeleteFocus.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnDeleteFocus.Location = New System.Drawing.Point(292, 409)
        Me.BtnDeleteFocus.Name = "BtnDeleteFocus"
        Me.BtnDeleteFocus.Size = New System.Drawing.Size(254, 37)
        Me.BtnDeleteFocus.TabIndex = 14
        Me.BtnDeleteFocus.Text = "Delete Focus Demo"
        Me.BtnDeleteFocus.UseVisualStyleBackColor = True
        '
        'BrandList
        '
        Me.BrandList.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BrandList.FormattingEnabled = True
        Me.BrandList.ItemHeight = 24
        Me.BrandList.Items.AddRange(New Object() {"America's Taco Shop", "Baja Fresh", "Blimpie", "Cold Stone Creamery", "Extreme Pita", "Frullati Cafe", "Great Steak", "Jalrevan Coffee Traders", "La Diperie", "NrGize Lifestyle Cafe", "Planet Smoothie", "Samurai Sam's Teriyaki Grill", "Surf City Squeeze", "Taco Time", "Thai Express"})
        Me.BrandList.Location = New System.Drawing.Point(292, 39)
        Me.BrandList.Name = "BrandList"
        Me.BrandList.Size = New System.Drawing.Size(254, 364)
        Me.BrandList.TabIndex = 13
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label1.Location = New System.Drawing.Point(296, 9)
        Me.Label1.MinimumSize = New System.Drawing.Size(240, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(240, 25)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Please select a brand:"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ClientSize = New System.Drawing.Size(568, 532)
        Me.Controls.Add(Me.BtnUpdateImages)
        Me.Controls.Add(Me.BtnUpdateFocus)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.BtnDeleteFocus)
        Me.Controls.Add(Me.BrandList)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Brilevik Brands Focus Demo"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BtnUpdateImages As Button
    Friend WithEvents BtnUpdateFocus As Button
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents BtnDeleteFocus As Button
    Friend WithEvents BrandList As ListBox
    Friend WithEvents Label1 As Label
End Class
