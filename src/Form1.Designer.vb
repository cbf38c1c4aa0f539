Partial Public Class Form1

    'Required by the Windows Form Designer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.CreaListaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalvaListaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListaCartelleEliminate = New System.Windows.Forms.ToolStripMenuItem()
        Me.RestoreCartelleEliminateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Guida = New System.Windows.Forms.ToolStripMenuItem()
        Me.NumeroMesiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreaPuntoRipristinoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Reset = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinguaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ItalianoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.IngleseToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GuidaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiglioramentiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AggiornamentiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreaListaToolStripMenuItem, Me.Guida, Me.LinguaToolStripMenuItem1, Me.InfoToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(980, 24)
        '
        'CreaListaToolStripMenuItem
        '
        Me.CreaListaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SalvaListaToolStripMenuItem, Me.ListaCartelleEliminate, Me.RestoreCartelleEliminateToolStripMenuItem})
        Me.CreaListaToolStripMenuItem.Name = "CreaListaToolStripMenuItem"
        resources.ApplyResources(Me.CreaListaToolStripMenuItem, "CreaListaToolStripMenuItem")
        Me.SalvaListaToolStripMenuItem.Name = "SalvaListaToolStripMenuItem"
        resources.ApplyResources(Me.SalvaListaToolStripMenuItem, "SalvaListaToolStripMenuItem")
        Me.ListaCartelleEliminate.Name = "ListaCartelleEliminate"
        resources.ApplyResources(Me.ListaCartelleEliminate, "ListaCartelleEliminate")
        Me.RestoreCartelleEliminateToolStripMenuItem.Name = "RestoreCartelleEliminateToolStripMenuItem"
        resources.ApplyResources(Me.RestoreCartelleEliminateToolStripMenuItem, "RestoreCartelleEliminateToolStripMenuItem")
        '
        'Guida (menu Opzioni)
        '
        Me.Guida.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NumeroMesiToolStripMenuItem, Me.CreaPuntoRipristinoToolStripMenuItem, Me.Reset})
        Me.Guida.Name = "Guida"
        resources.ApplyResources(Me.Guida, "Guida")
        Me.NumeroMesiToolStripMenuItem.Name = "NumeroMesiToolStripMenuItem"
        resources.ApplyResources(Me.NumeroMesiToolStripMenuItem, "NumeroMesiToolStripMenuItem")
        Me.CreaPuntoRipristinoToolStripMenuItem.Name = "CreaPuntoRipristinoToolStripMenuItem"
        resources.ApplyResources(Me.CreaPuntoRipristinoToolStripMenuItem, "CreaPuntoRipristinoToolStripMenuItem")
        Me.Reset.Name = "Reset"
        resources.ApplyResources(Me.Reset, "Reset")
        '
        'LinguaToolStripMenuItem1
        '
        Me.LinguaToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ItalianoToolStripMenuItem1, Me.IngleseToolStripMenuItem1})
        Me.LinguaToolStripMenuItem1.Name = "LinguaToolStripMenuItem1"
        resources.ApplyResources(Me.LinguaToolStripMenuItem1, "LinguaToolStripMenuItem1")
        Me.ItalianoToolStripMenuItem1.Name = "ItalianoToolStripMenuItem1"
        resources.ApplyResources(Me.ItalianoToolStripMenuItem1, "ItalianoToolStripMenuItem1")
        Me.IngleseToolStripMenuItem1.Name = "IngleseToolStripMenuItem1"
        resources.ApplyResources(Me.IngleseToolStripMenuItem1, "IngleseToolStripMenuItem1")
        '
        'InfoToolStripMenuItem
        '
        Me.InfoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GuidaToolStripMenuItem, Me.MiglioramentiToolStripMenuItem, Me.AggiornamentiToolStripMenuItem, Me.InfoToolStripMenuItem1})
        Me.InfoToolStripMenuItem.Name = "InfoToolStripMenuItem"
        resources.ApplyResources(Me.InfoToolStripMenuItem, "InfoToolStripMenuItem")
        Me.GuidaToolStripMenuItem.Name = "GuidaToolStripMenuItem"
        resources.ApplyResources(Me.GuidaToolStripMenuItem, "GuidaToolStripMenuItem")
        Me.MiglioramentiToolStripMenuItem.Name = "MiglioramentiToolStripMenuItem"
        resources.ApplyResources(Me.MiglioramentiToolStripMenuItem, "MiglioramentiToolStripMenuItem")
        Me.AggiornamentiToolStripMenuItem.Name = "AggiornamentiToolStripMenuItem"
        resources.ApplyResources(Me.AggiornamentiToolStripMenuItem, "AggiornamentiToolStripMenuItem")
        Me.InfoToolStripMenuItem1.Name = "InfoToolStripMenuItem1"
        resources.ApplyResources(Me.InfoToolStripMenuItem1, "InfoToolStripMenuItem1")
        '
        'Panel1: drives, search mode and search button
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.CheckedListBox1)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.Button4)
        Me.Panel1.Location = New System.Drawing.Point(12, 34)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(270, 300)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        resources.ApplyResources(Me.Label2, "Label2")
        Me.CheckedListBox1.CheckOnClick = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(8, 30)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(252, 94)
        Me.GroupBox1.Controls.Add(Me.RadioButton6)
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.GroupBox1.Controls.Add(Me.RadioButton4)
        Me.GroupBox1.Controls.Add(Me.RadioButton5)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 130)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(252, 122)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(10, 20)
        Me.RadioButton6.Name = "RadioButton6"
        resources.ApplyResources(Me.RadioButton6, "RadioButton6")
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(10, 44)
        Me.RadioButton3.Name = "RadioButton3"
        resources.ApplyResources(Me.RadioButton3, "RadioButton3")
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(10, 68)
        Me.RadioButton4.Name = "RadioButton4"
        resources.ApplyResources(Me.RadioButton4, "RadioButton4")
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(10, 92)
        Me.RadioButton5.Name = "RadioButton5"
        resources.ApplyResources(Me.RadioButton5, "RadioButton5")
        Me.Button4.Location = New System.Drawing.Point(8, 258)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(252, 32)
        resources.ApplyResources(Me.Button4, "Button4")
        '
        'Panel2: folders analysed, empty and removed
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Location = New System.Drawing.Point(12, 340)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(270, 90)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 8)
        Me.Label4.Name = "Label4"
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label1.Location = New System.Drawing.Point(180, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 18)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 34)
        Me.Label5.Name = "Label5"
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label3.Location = New System.Drawing.Point(180, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 18)
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 60)
        Me.Label6.Name = "Label6"
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label7.Location = New System.Drawing.Point(180, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 18)
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel4: delete buttons and exit
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Button5)
        Me.Panel4.Controls.Add(Me.GroupBox2)
        Me.Panel4.Controls.Add(Me.Button6)
        Me.Panel4.Controls.Add(Me.Button1)
        Me.Panel4.Location = New System.Drawing.Point(12, 436)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(270, 192)
        Me.Button5.Location = New System.Drawing.Point(8, 8)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(252, 30)
        resources.ApplyResources(Me.Button5, "Button5")
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Button3)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 44)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(252, 96)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.Button2.Location = New System.Drawing.Point(8, 20)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(140, 30)
        resources.ApplyResources(Me.Button2, "Button2")
        Me.NumericUpDown1.Location = New System.Drawing.Point(154, 25)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {240, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(44, 22)
        Me.NumericUpDown1.Value = New Decimal(New Integer() {12, 0, 0, 0})
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(200, 28)
        Me.Label9.Name = "Label9"
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Button3.Location = New System.Drawing.Point(8, 56)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(236, 30)
        resources.ApplyResources(Me.Button3, "Button3")
        Me.Button6.Location = New System.Drawing.Point(8, 148)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(124, 32)
        resources.ApplyResources(Me.Button6, "Button6")
        Me.Button1.Location = New System.Drawing.Point(136, 148)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(124, 32)
        resources.ApplyResources(Me.Button1, "Button1")
        '
        'Panel3: status shown while no list is on screen
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.PictureBox1)
        Me.Panel3.Controls.Add(Me.PictureBox2)
        Me.Panel3.Controls.Add(Me.TextBox1)
        Me.Panel3.Location = New System.Drawing.Point(292, 34)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(676, 440)
        Me.PictureBox1.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(654, 360)
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(654, 360)
        Me.PictureBox2.Visible = False
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TextBox1.Location = New System.Drawing.Point(10, 390)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(654, 26)
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DataGridView1: the empty folders found
        '
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column5, Me.Column4})
        Me.DataGridView1.Location = New System.Drawing.Point(292, 34)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(676, 440)
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 50
        resources.ApplyResources(Me.Column1, "Column1")
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 130
        resources.ApplyResources(Me.Column2, "Column2")
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 270
        resources.ApplyResources(Me.Column3, "Column3")
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 90
        resources.ApplyResources(Me.Column5, "Column5")
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 90
        resources.ApplyResources(Me.Column4, "Column4")
        '
        'ProgressBar1, TextBox2 (removed folders)
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(292, 480)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(676, 20)
        Me.TextBox2.Location = New System.Drawing.Point(292, 506)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox2.Size = New System.Drawing.Size(676, 122)
        '
        'Form1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(980, 640)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        resources.ApplyResources(Me, "$this")
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
