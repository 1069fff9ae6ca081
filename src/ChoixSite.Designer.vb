<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ChoixSite
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChoixSite))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxArtiste = New System.Windows.Forms.TextBox()
        Me.TextBoxAlbum = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBoxAnnee = New System.Windows.Forms.TextBox()
        Me.LabelInstruction = New System.Windows.Forms.Label()
        Me.OkBouton = New System.Windows.Forms.Button()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.lbresult = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PictureBoxPellicule = New System.Windows.Forms.PictureBox()
        Me.NbMaxiResults = New System.Windows.Forms.NumericUpDown()
        Me.ButtonAide_TMDb = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Seq = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Image = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Artiste = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Titre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Année = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Support = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Tab_Scan = New System.Windows.Forms.TabPage()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.LabelLimite = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.TextBoxEan = New System.Windows.Forms.TextBox()
        Me.PictureBoxOk = New System.Windows.Forms.PictureBox()
        Me.lbResultScan = New System.Windows.Forms.Label()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.ButtonValider = New System.Windows.Forms.Button()
        Me.ButtonAide = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBoxPellicule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NbMaxiResults, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Tab_Scan.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxOk, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(272, 22)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(42, 42)
        Me.PictureBox1.TabIndex = 35
        Me.PictureBox1.TabStop = False
        '
        'Button1
        '
        Me.Button1.AccessibleDescription = "chapitre point com"
        Me.Button1.AccessibleName = "chapitre point com"
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(111, 303)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(219, 72)
        Me.Button1.TabIndex = 2
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.AccessibleDescription = "qobuz point com"
        Me.Button2.AccessibleName = "qobuz point com"
        Me.Button2.BackColor = System.Drawing.Color.White
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(292, 159)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(240, 68)
        Me.Button2.TabIndex = 3
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.AccessibleDescription = "alapage point com"
        Me.Button4.AccessibleName = "alapage point com"
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(111, 159)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(123, 113)
        Me.Button4.TabIndex = 1
        Me.Button4.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.Tab_Scan)
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(12, 13)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(732, 625)
        Me.TabControl1.TabIndex = 43
        Me.TabControl1.TabStop = False
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.TextBoxArtiste)
        Me.TabPage1.Controls.Add(Me.TextBoxAlbum)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.TextBoxAnnee)
        Me.TabPage1.Controls.Add(Me.LabelInstruction)
        Me.TabPage1.Controls.Add(Me.OkBouton)
        Me.TabPage1.Controls.Add(Me.PictureBox6)
        Me.TabPage1.Controls.Add(Me.lbresult)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.Button3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(724, 596)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Recherche rapide"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.SaddleBrown
        Me.Label2.Location = New System.Drawing.Point(6, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(190, 16)
        Me.Label2.TabIndex = 129
        Me.Label2.Text = "Artiste"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxArtiste
        '
        Me.TextBoxArtiste.Location = New System.Drawing.Point(6, 36)
        Me.TextBoxArtiste.Name = "TextBoxArtiste"
        Me.TextBoxArtiste.Size = New System.Drawing.Size(246, 22)
        Me.TextBoxArtiste.TabIndex = 1
        '
        'TextBoxAlbum
        '
        Me.TextBoxAlbum.Location = New System.Drawing.Point(294, 36)
        Me.TextBoxAlbum.Name = "TextBoxAlbum"
        Me.TextBoxAlbum.Size = New System.Drawing.Size(265, 22)
        Me.TextBoxAlbum.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.SaddleBrown
        Me.Label5.Location = New System.Drawing.Point(602, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 16)
        Me.Label5.TabIndex = 126
        Me.Label5.Text = "Année"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxAnnee
        '
        Me.TextBoxAnnee.AccessibleDescription = "Année"
        Me.TextBoxAnnee.AccessibleName = "Année"
        Me.TextBoxAnnee.BackColor = System.Drawing.Color.White
        Me.TextBoxAnnee.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxAnnee.ForeColor = System.Drawing.Color.Black
        Me.TextBoxAnnee.Location = New System.Drawing.Point(604, 36)
        Me.TextBoxAnnee.MaxLength = 4
        Me.TextBoxAnnee.Name = "TextBoxAnnee"
        Me.TextBoxAnnee.Size = New System.Drawing.Size(114, 22)
        Me.TextBoxAnnee.TabIndex = 3
        '
        'LabelInstruction
        '
        Me.LabelInstruction.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelInstruction.ForeColor = System.Drawing.Color.SaddleBrown
        Me.LabelInstruction.Location = New System.Drawing.Point(291, 17)
        Me.LabelInstruction.Name = "LabelInstruction"
        Me.LabelInstruction.Size = New System.Drawing.Size(179, 16)
        Me.LabelInstruction.TabIndex = 124
        Me.LabelInstruction.Text = "Album"
        Me.LabelInstruction.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OkBouton
        '
        Me.OkBouton.AccessibleDescription = "Valider"
        Me.OkBouton.AccessibleName = "Valider"
        Me.OkBouton.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OkBouton.ForeColor = System.Drawing.Color.Green
        Me.OkBouton.Location = New System.Drawing.Point(6, 68)
        Me.OkBouton.Name = "OkBouton"
        Me.OkBouton.Size = New System.Drawing.Size(712, 33)
        Me.OkBouton.TabIndex = 4
        Me.OkBouton.Text = "Trouver"
        Me.OkBouton.UseVisualStyleBackColor = True
        '
        'PictureBox6
        '
        Me.PictureBox6.BackColor = System.Drawing.Color.White
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(301, 105)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(41, 40)
        Me.PictureBox6.TabIndex = 123
        Me.PictureBox6.TabStop = False
        '
        'lbresult
        '
        Me.lbresult.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbresult.ForeColor = System.Drawing.Color.DarkGreen
        Me.lbresult.Location = New System.Drawing.Point(86, 128)
        Me.lbresult.Name = "lbresult"
        Me.lbresult.Size = New System.Drawing.Size(516, 18)
        Me.lbresult.TabIndex = 120
        Me.lbresult.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.NbMaxiResults)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.PictureBoxPellicule)
        Me.Panel1.Controls.Add(Me.ButtonAide_TMDb)
        Me.Panel1.Controls.Add(Me.DataGridView1)
        Me.Panel1.Location = New System.Drawing.Point(0, 149)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(719, 445)
        Me.Panel1.TabIndex = 43
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.ForeColor = System.Drawing.Color.DarkGreen
        Me.Label9.Location = New System.Drawing.Point(298, 413)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(165, 16)
        Me.Label9.TabIndex = 134
        Me.Label9.Text = "Data provided by Discogs"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.ForeColor = System.Drawing.Color.DarkGreen
        Me.Label3.Location = New System.Drawing.Point(3, 413)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(163, 16)
        Me.Label3.TabIndex = 133
        Me.Label3.Text = "nombre de résultats maxi :"
        '
        'PictureBoxPellicule
        '
        Me.PictureBoxPellicule.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PictureBoxPellicule.Image = CType(resources.GetObject("PictureBoxPellicule.Image"), System.Drawing.Image)
        Me.PictureBoxPellicule.Location = New System.Drawing.Point(301, 158)
        Me.PictureBoxPellicule.Name = "PictureBoxPellicule"
        Me.PictureBoxPellicule.Size = New System.Drawing.Size(173, 129)
        Me.PictureBoxPellicule.TabIndex = 119
        Me.PictureBoxPellicule.TabStop = False
        '
        'NbMaxiResults
        '
        Me.NbMaxiResults.Location = New System.Drawing.Point(190, 410)
        Me.NbMaxiResults.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NbMaxiResults.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NbMaxiResults.Name = "NbMaxiResults"
        Me.NbMaxiResults.Size = New System.Drawing.Size(53, 22)
        Me.NbMaxiResults.TabIndex = 6
        Me.NbMaxiResults.Value = New Decimal(New Integer() {25, 0, 0, 0})
        '
        'ButtonAide_TMDb
        '
        Me.ButtonAide_TMDb.AccessibleDescription = "Aide"
        Me.ButtonAide_TMDb.AccessibleName = "Aide"
        Me.ButtonAide_TMDb.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonAide_TMDb.ForeColor = System.Drawing.Color.Green
        Me.ButtonAide_TMDb.Location = New System.Drawing.Point(569, 404)
        Me.ButtonAide_TMDb.Name = "ButtonAide_TMDb"
        Me.ButtonAide_TMDb.Size = New System.Drawing.Size(92, 31)
        Me.ButtonAide_TMDb.TabIndex = 8
        Me.ButtonAide_TMDb.Text = "Aide"
        Me.ButtonAide_TMDb.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.ColumnHeadersHeight = 32
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Seq, Me.Image, Me.Artiste, Me.Titre, Me.Année, Me.Support})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.NullValue = Nothing
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.YellowGreen
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(0)
        Me.DataGridView1.Name = "DataGridView1"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.Tan
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.Black
        Me.DataGridView1.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridView1.RowTemplate.Height = 30
        Me.DataGridView1.ShowCellErrors = False
        Me.DataGridView1.Size = New System.Drawing.Size(719, 445)
        Me.DataGridView1.TabIndex = 118
        Me.DataGridView1.TabStop = False
        '
        'Seq
        '
        Me.Seq.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Seq.FillWeight = 0.942132!
        Me.Seq.Frozen = True
        Me.Seq.HeaderText = "Num"
        Me.Seq.Name = "Seq"
        Me.Seq.Visible = False
        Me.Seq.Width = 13
        '
        'Image
        '
        Me.Image.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.NullValue = Nothing
        Me.Image.DefaultCellStyle = DataGridViewCellStyle6
        Me.Image.FillWeight = 18.41201!
        Me.Image.Frozen = True
        Me.Image.HeaderText = ""
        Me.Image.Image = CType(resources.GetObject("Image.Image"), System.Drawing.Image)
        Me.Image.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.Image.MinimumWidth = 45
        Me.Image.Name = "Image"
        Me.Image.ReadOnly = True
        Me.Image.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Image.Width = 95
        '
        'Artiste
        '
        Me.Artiste.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Artiste.FillWeight = 17.76586!
        Me.Artiste.Frozen = True
        Me.Artiste.HeaderText = "Artiste"
        Me.Artiste.MinimumWidth = 10
        Me.Artiste.Name = "Artiste"
        Me.Artiste.ReadOnly = True
        Me.Artiste.Width = 195
        '
        'Titre
        '
        Me.Titre.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Titre.Frozen = True
        Me.Titre.HeaderText = "Titre"
        Me.Titre.MinimumWidth = 10
        Me.Titre.Name = "Titre"
        Me.Titre.Width = 195
        '
        'Année
        '
        Me.Année.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Année.Frozen = True
        Me.Année.HeaderText = "Année"
        Me.Année.MinimumWidth = 10
        Me.Année.Name = "Année"
        Me.Année.Width = 60
        '
        'Support
        '
        Me.Support.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Support.Frozen = True
        Me.Support.HeaderText = "Support"
        Me.Support.MinimumWidth = 10
        Me.Support.Name = "Support"
        Me.Support.Width = 170
        '
        'Button3
        '
        Me.Button3.AccessibleDescription = "Valider"
        Me.Button3.AccessibleName = "Valider"
        Me.Button3.Location = New System.Drawing.Point(-38, 9)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(58, 33)
        Me.Button3.TabIndex = 119
        Me.Button3.Text = "test"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(724, 596)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Import depuis Internet"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.Button5)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Button7)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.Button6)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Location = New System.Drawing.Point(48, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(627, 543)
        Me.GroupBox1.TabIndex = 40
        Me.GroupBox1.TabStop = False
        '
        'Button5
        '
        Me.Button5.AccessibleDescription = "alapage point com"
        Me.Button5.AccessibleName = "alapage point com"
        Me.Button5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(422, 269)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(110, 106)
        Me.Button5.TabIndex = 4
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = "Pour importer depuis Internet"
        Me.Label1.AccessibleName = "Pour importer depuis Internet"
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.SaddleBrown
        Me.Label1.Location = New System.Drawing.Point(60, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(456, 21)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = "Pour importer depuis internet"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AccessibleDescription = "1-Sélectionnez un des sites suivants :"
        Me.Label6.AccessibleName = "1-Sélectionnez un des sites suivants :"
        Me.Label6.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.SaddleBrown
        Me.Label6.Location = New System.Drawing.Point(83, 117)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(449, 21)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "1-Sélectionnez un des sites suivants :"
        '
        'Button7
        '
        Me.Button7.AccessibleDescription = "Aide"
        Me.Button7.AccessibleName = "Aide"
        Me.Button7.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.ForeColor = System.Drawing.Color.Green
        Me.Button7.Location = New System.Drawing.Point(85, 496)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(134, 31)
        Me.Button7.TabIndex = 5
        Me.Button7.Text = "Aide"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AccessibleDescription = "2-Rechercher l'album de votre choix."
        Me.Label7.AccessibleName = "2-Rechercher l'album de votre choix."
        Me.Label7.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.SaddleBrown
        Me.Label7.Location = New System.Drawing.Point(84, 400)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(453, 32)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "2-Recherchez l'album de votre choix,"
        '
        'Label8
        '
        Me.Label8.AccessibleDescription = "3-Lorsque la fiche est à l'écran, cliquez sur le bouton   [IMPORTER LA FICHE] pou" &
    "r rapatrier les données."
        Me.Label8.AccessibleName = "3-Lorsque la fiche est à l'écran, cliquez sur le bouton   [IMPORTER LA FICHE] pou" &
    "r rapatrier les données."
        Me.Label8.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.SaddleBrown
        Me.Label8.Location = New System.Drawing.Point(84, 441)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(507, 47)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "3-Lorsque la fiche détaillée est à l'écran, cliquez sur le bouton [IMPORTER LA FIC" &
    "HE] pour rapatrier les données."
        '
        'Button6
        '
        Me.Button6.AccessibleDescription = "Annuler"
        Me.Button6.AccessibleName = "Annuler"
        Me.Button6.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button6.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.ForeColor = System.Drawing.Color.Green
        Me.Button6.Location = New System.Drawing.Point(423, 496)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(134, 31)
        Me.Button6.TabIndex = 6
        Me.Button6.Text = "Fermer"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Tab_Scan
        '
        Me.Tab_Scan.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Tab_Scan.Controls.Add(Me.Label10)
        Me.Tab_Scan.Controls.Add(Me.Panel2)
        Me.Tab_Scan.Location = New System.Drawing.Point(4, 25)
        Me.Tab_Scan.Name = "Tab_Scan"
        Me.Tab_Scan.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Scan.Size = New System.Drawing.Size(724, 596)
        Me.Tab_Scan.TabIndex = 2
        Me.Tab_Scan.Text = "Scan Code-Barres"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.ForeColor = System.Drawing.Color.DarkGreen
        Me.Label10.Location = New System.Drawing.Point(297, 558)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(165, 16)
        Me.Label10.TabIndex = 135
        Me.Label10.Text = "Data provided by Discogs"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.LabelLimite)
        Me.Panel2.Controls.Add(Me.GroupBox2)
        Me.Panel2.Controls.Add(Me.PictureBoxOk)
        Me.Panel2.Controls.Add(Me.lbResultScan)
        Me.Panel2.Controls.Add(Me.Button8)
        Me.Panel2.Controls.Add(Me.ButtonValider)
        Me.Panel2.Controls.Add(Me.ButtonAide)
        Me.Panel2.Location = New System.Drawing.Point(95, 51)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(534, 495)
        Me.Panel2.TabIndex = 51
        '
        'LabelLimite
        '
        Me.LabelLimite.BackColor = System.Drawing.Color.White
        Me.LabelLimite.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLimite.ForeColor = System.Drawing.Color.DarkGreen
        Me.LabelLimite.Location = New System.Drawing.Point(58, 452)
        Me.LabelLimite.Name = "LabelLimite"
        Me.LabelLimite.Size = New System.Drawing.Size(447, 20)
        Me.LabelLimite.TabIndex = 51
        Me.LabelLimite.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.PictureBox5)
        Me.GroupBox2.Controls.Add(Me.TextBoxEan)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 16)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(506, 318)
        Me.GroupBox2.TabIndex = 50
        Me.GroupBox2.TabStop = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Maroon
        Me.Label4.Location = New System.Drawing.Point(111, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(308, 16)
        Me.Label4.TabIndex = 48
        Me.Label4.Text = "Entrez ou scannez un code-barre"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox5
        '
        Me.PictureBox5.BackColor = System.Drawing.Color.White
        Me.PictureBox5.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(128, 94)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(261, 207)
        Me.PictureBox5.TabIndex = 46
        Me.PictureBox5.TabStop = False
        '
        'TextBoxEan
        '
        Me.TextBoxEan.AllowDrop = True
        Me.TextBoxEan.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxEan.Location = New System.Drawing.Point(128, 46)
        Me.TextBoxEan.MaxLength = 20
        Me.TextBoxEan.Name = "TextBoxEan"
        Me.TextBoxEan.Size = New System.Drawing.Size(261, 26)
        Me.TextBoxEan.TabIndex = 42
        Me.TextBoxEan.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PictureBoxOk
        '
        Me.PictureBoxOk.BackColor = System.Drawing.Color.White
        Me.PictureBoxOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBoxOk.Image = CType(resources.GetObject("PictureBoxOk.Image"), System.Drawing.Image)
        Me.PictureBoxOk.Location = New System.Drawing.Point(61, 411)
        Me.PictureBoxOk.Name = "PictureBoxOk"
        Me.PictureBoxOk.Size = New System.Drawing.Size(42, 38)
        Me.PictureBoxOk.TabIndex = 48
        Me.PictureBoxOk.TabStop = False
        Me.PictureBoxOk.Visible = False
        '
        'lbResultScan
        '
        Me.lbResultScan.BackColor = System.Drawing.Color.White
        Me.lbResultScan.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbResultScan.ForeColor = System.Drawing.Color.DarkGreen
        Me.lbResultScan.Location = New System.Drawing.Point(102, 420)
        Me.lbResultScan.Name = "lbResultScan"
        Me.lbResultScan.Size = New System.Drawing.Size(330, 20)
        Me.lbResultScan.TabIndex = 46
        Me.lbResultScan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button8
        '
        Me.Button8.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.ForeColor = System.Drawing.Color.Green
        Me.Button8.Location = New System.Drawing.Point(418, 360)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(98, 32)
        Me.Button8.TabIndex = 44
        Me.Button8.TabStop = False
        Me.Button8.Text = "Fermer"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'ButtonValider
        '
        Me.ButtonValider.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonValider.ForeColor = System.Drawing.Color.Green
        Me.ButtonValider.Location = New System.Drawing.Point(138, 360)
        Me.ButtonValider.Name = "ButtonValider"
        Me.ButtonValider.Size = New System.Drawing.Size(261, 32)
        Me.ButtonValider.TabIndex = 43
        Me.ButtonValider.TabStop = False
        Me.ButtonValider.Text = "Valider"
        Me.ButtonValider.UseVisualStyleBackColor = True
        '
        'ButtonAide
        '
        Me.ButtonAide.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonAide.ForeColor = System.Drawing.Color.Green
        Me.ButtonAide.Location = New System.Drawing.Point(25, 360)
        Me.ButtonAide.Name = "ButtonAide"
        Me.ButtonAide.Size = New System.Drawing.Size(95, 32)
        Me.ButtonAide.TabIndex = 42
        Me.ButtonAide.TabStop = False
        Me.ButtonAide.Text = "Aide"
        Me.ButtonAide.UseVisualStyleBackColor = True
        '
        'ChoixSite
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(750, 651)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ChoixSite"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Trouver un album"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBoxPellicule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NbMaxiResults, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Tab_Scan.ResumeLayout(False)
        Me.Tab_Scan.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxOk, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LabelInstruction As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Artiste As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Titre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Année As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Support As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Tab_Scan As System.Windows.Forms.TabPage
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents LabelLimite As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents ButtonAide As System.Windows.Forms.Button

End Class
