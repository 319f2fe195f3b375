<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits JK_Bibliotekax_4.Form_Pusta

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
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Button_Zapisz = New System.Windows.Forms.Button()
        Me.Label_Limity = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.DGV_Limity = New System.Windows.Forms.DataGridView()
        Me.DGV_LNB_Check = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DGV_LNB_LnbId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_LNB_Skrot = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_LNB_Nazwa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button_OdswiezLP = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DGV_Bazy = New System.Windows.Forms.DataGridView()
        Me.DGV_Bazy_Check = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DGV_Bazy_Akronim = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_Bazy_PlikSQL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2.SuspendLayout()
        CType(Me.DGV_Limity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.DGV_Bazy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_Form_Opcje
        '
        Me._Form_Opcje.Location = New System.Drawing.Point(132, 174)
        '
        'Button_Zapisz
        '
        Me.Button_Zapisz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Zapisz.BackgroundImage = CType(resources.GetObject("Button_Zapisz.BackgroundImage"), System.Drawing.Image)
        Me.Button_Zapisz.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Zapisz.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Zapisz.Image = CType(resources.GetObject("Button_Zapisz.Image"), System.Drawing.Image)
        Me.Button_Zapisz.Location = New System.Drawing.Point(53, 457)
        Me.Button_Zapisz.Name = "Button_Zapisz"
        Me.Button_Zapisz.Size = New System.Drawing.Size(961, 37)
        Me.Button_Zapisz.TabIndex = 83
        Me.Button_Zapisz.Text = "Rozpocznij przeliczanie"
        Me.Button_Zapisz.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_Zapisz.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button_Zapisz.UseVisualStyleBackColor = True
        '
        'Label_Limity
        '
        Me.Label_Limity.AutoSize = True
        Me.Label_Limity.Location = New System.Drawing.Point(3, 0)
        Me.Label_Limity.Name = "Label_Limity"
        Me.Label_Limity.Size = New System.Drawing.Size(102, 13)
        Me.Label_Limity.TabIndex = 93
        Me.Label_Limity.Text = "Limity nieobecności:"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.DGV_Limity)
        Me.Panel2.Controls.Add(Me.Label_Limity)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4, 6, 4, 4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(573, 405)
        Me.Panel2.TabIndex = 0
        '
        'DGV_Limity
        '
        Me.DGV_Limity.AccessibleName = ""
        Me.DGV_Limity.AllowUserToAddRows = False
        Me.DGV_Limity.AllowUserToDeleteRows = False
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Limity.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.DGV_Limity.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_Limity.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGV_Limity.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.DGV_Limity.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DGV_Limity.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.LightSteelBlue
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.Orange
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Limity.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DGV_Limity.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Limity.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_LNB_Check, Me.DGV_LNB_LnbId, Me.DGV_LNB_Skrot, Me.DGV_LNB_Nazwa})
        Me.DGV_Limity.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DGV_Limity.EnableHeadersVisualStyles = False
        Me.DGV_Limity.GridColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DGV_Limity.Location = New System.Drawing.Point(3, 16)
        Me.DGV_Limity.MultiSelect = False
        Me.DGV_Limity.Name = "DGV_Limity"
        Me.DGV_Limity.RowHeadersVisible = False
        Me.DGV_Limity.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Limity.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.DGV_Limity.RowTemplate.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Limity.RowTemplate.Height = 18
        Me.DGV_Limity.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_Limity.Size = New System.Drawing.Size(563, 382)
        Me.DGV_Limity.TabIndex = 100
        '
        'DGV_LNB_Check
        '
        Me.DGV_LNB_Check.HeaderText = ""
        Me.DGV_LNB_Check.Name = "DGV_LNB_Check"
        Me.DGV_LNB_Check.ReadOnly = True
        Me.DGV_LNB_Check.Width = 5
        '
        'DGV_LNB_LnbId
        '
        Me.DGV_LNB_LnbId.DataPropertyName = "LNB_LnbId"
        Me.DGV_LNB_LnbId.HeaderText = "ID limitu"
        Me.DGV_LNB_LnbId.Name = "DGV_LNB_LnbId"
        Me.DGV_LNB_LnbId.ReadOnly = True
        Me.DGV_LNB_LnbId.Visible = False
        Me.DGV_LNB_LnbId.Width = 58
        '
        'DGV_LNB_Skrot
        '
        Me.DGV_LNB_Skrot.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DGV_LNB_Skrot.DataPropertyName = "LNB_Skrot"
        Me.DGV_LNB_Skrot.HeaderText = "Skrót"
        Me.DGV_LNB_Skrot.Name = "DGV_LNB_Skrot"
        Me.DGV_LNB_Skrot.ReadOnly = True
        Me.DGV_LNB_Skrot.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_LNB_Skrot.Width = 61
        '
        'DGV_LNB_Nazwa
        '
        Me.DGV_LNB_Nazwa.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DGV_LNB_Nazwa.DataPropertyName = "LNB_Nazwa"
        DataGridViewCellStyle10.Format = "d"
        DataGridViewCellStyle10.NullValue = Nothing
        Me.DGV_LNB_Nazwa.DefaultCellStyle = DataGridViewCellStyle10
        Me.DGV_LNB_Nazwa.HeaderText = "Nazwa limitu"
        Me.DGV_LNB_Nazwa.Name = "DGV_LNB_Nazwa"
        Me.DGV_LNB_Nazwa.ReadOnly = True
        Me.DGV_LNB_Nazwa.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_LNB_Nazwa.Width = 94
        '
        'Button_OdswiezLP
        '
        Me.Button_OdswiezLP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_OdswiezLP.BackgroundImage = CType(resources.GetObject("Button_OdswiezLP.BackgroundImage"), System.Drawing.Image)
        Me.Button_OdswiezLP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_OdswiezLP.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_OdswiezLP.Image = CType(resources.GetObject("Button_OdswiezLP.Image"), System.Drawing.Image)
        Me.Button_OdswiezLP.Location = New System.Drawing.Point(9, 457)
        Me.Button_OdswiezLP.Name = "Button_OdswiezLP"
        Me.Button_OdswiezLP.Size = New System.Drawing.Size(38, 37)
        Me.Button_OdswiezLP.TabIndex = 99
        Me.Button_OdswiezLP.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button_OdswiezLP.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(20, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(145, 13)
        Me.Label3.TabIndex = 98
        Me.Label3.Text = "Wskaż co będzie przeliczane"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Location = New System.Drawing.Point(9, 46)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1005, 405)
        Me.SplitContainer1.SplitterDistance = 428
        Me.SplitContainer1.TabIndex = 101
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.DGV_Bazy)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 6, 4, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(428, 405)
        Me.Panel1.TabIndex = 1
        '
        'DGV_Bazy
        '
        Me.DGV_Bazy.AccessibleName = ""
        Me.DGV_Bazy.AllowUserToAddRows = False
        Me.DGV_Bazy.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Bazy.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGV_Bazy.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_Bazy.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGV_Bazy.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.DGV_Bazy.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DGV_Bazy.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.LightSteelBlue
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Orange
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Bazy.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGV_Bazy.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Bazy.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_Bazy_Check, Me.DGV_Bazy_Akronim, Me.DGV_Bazy_PlikSQL})
        Me.DGV_Bazy.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DGV_Bazy.EnableHeadersVisualStyles = False
        Me.DGV_Bazy.GridColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DGV_Bazy.Location = New System.Drawing.Point(3, 16)
        Me.DGV_Bazy.MultiSelect = False
        Me.DGV_Bazy.Name = "DGV_Bazy"
        Me.DGV_Bazy.RowHeadersVisible = False
        Me.DGV_Bazy.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Bazy.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DGV_Bazy.RowTemplate.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Bazy.RowTemplate.Height = 18
        Me.DGV_Bazy.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_Bazy.Size = New System.Drawing.Size(418, 382)
        Me.DGV_Bazy.TabIndex = 100
        '
        'DGV_Bazy_Check
        '
        Me.DGV_Bazy_Check.HeaderText = ""
        Me.DGV_Bazy_Check.Name = "DGV_Bazy_Check"
        Me.DGV_Bazy_Check.ReadOnly = True
        Me.DGV_Bazy_Check.Width = 5
        '
        'DGV_Bazy_Akronim
        '
        Me.DGV_Bazy_Akronim.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DGV_Bazy_Akronim.DataPropertyName = "Baz_Nazwa"
        Me.DGV_Bazy_Akronim.HeaderText = "Akronim bazy"
        Me.DGV_Bazy_Akronim.Name = "DGV_Bazy_Akronim"
        Me.DGV_Bazy_Akronim.ReadOnly = True
        Me.DGV_Bazy_Akronim.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Bazy_Akronim.Width = 97
        '
        'DGV_Bazy_PlikSQL
        '
        Me.DGV_Bazy_PlikSQL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DGV_Bazy_PlikSQL.DataPropertyName = "Baz_NazwaBazy"
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DGV_Bazy_PlikSQL.DefaultCellStyle = DataGridViewCellStyle4
        Me.DGV_Bazy_PlikSQL.HeaderText = "Plik SQL"
        Me.DGV_Bazy_PlikSQL.Name = "DGV_Bazy_PlikSQL"
        Me.DGV_Bazy_PlikSQL.ReadOnly = True
        Me.DGV_Bazy_PlikSQL.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Bazy_PlikSQL.Width = 74
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(125, 13)
        Me.Label1.TabIndex = 93
        Me.Label1.Text = "Lista baz do przeliczenia:"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(1026, 540)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button_OdswiezLP)
        Me.Controls.Add(Me.Button_Zapisz)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Przelicz element KiP"
        Me.Controls.SetChildIndex(Me.Button_Zapisz, 0)
        Me.Controls.SetChildIndex(Me.Button_OdswiezLP, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.SplitContainer1, 0)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.DGV_Limity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.DGV_Bazy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Button_Zapisz As System.Windows.Forms.Button
    Friend WithEvents Label_Limity As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Button_OdswiezLP As System.Windows.Forms.Button
    Public WithEvents DGV_Limity As System.Windows.Forms.DataGridView
    Friend WithEvents DGV_LNB_Check As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DGV_LNB_LnbId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_LNB_Skrot As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_LNB_Nazwa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents DGV_Bazy As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DGV_Bazy_Check As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DGV_Bazy_Akronim As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Bazy_PlikSQL As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
