<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Estadisticas911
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
        Me.components = New System.ComponentModel.Container()
        Me.b_generar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtp_fechai = New System.Windows.Forms.DateTimePicker()
        Me.dtp_fechaf = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lab_espera = New System.Windows.Forms.Label()
        Me.dgv_grupos = New System.Windows.Forms.DataGridView()
        Me.CVE_MAT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.no_grupo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ClaveGrupo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MAESTRO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HORARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cve_esc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lab_grupos = New System.Windows.Forms.Label()
        Me.b_exportar_grupos = New System.Windows.Forms.Button()
        Me.tb_datos = New System.Windows.Forms.TabControl()
        Me.tab_inscritos = New System.Windows.Forms.TabPage()
        Me.lab_inscritos = New System.Windows.Forms.Label()
        Me.dgv_inscritos = New System.Windows.Forms.DataGridView()
        Me.tab_egresados = New System.Windows.Forms.TabPage()
        Me.lab_egresados = New System.Windows.Forms.Label()
        Me.dgv_egresados = New System.Windows.Forms.DataGridView()
        Me.tab_titulados = New System.Windows.Forms.TabPage()
        Me.lab_titulados = New System.Windows.Forms.Label()
        Me.dgv_titulados = New System.Windows.Forms.DataGridView()
        Me.tab_bajas = New System.Windows.Forms.TabPage()
        Me.lab_bajas = New System.Windows.Forms.Label()
        Me.dgv_bajas = New System.Windows.Forms.DataGridView()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.b_exportar = New System.Windows.Forms.Button()
        Me.dtp_fechacorte = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.labCicloP = New System.Windows.Forms.Label()
        Me.labCicloPeriodo = New System.Windows.Forms.Label()
        Me.chbxMuestraPromedios = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        CType(Me.dgv_grupos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tb_datos.SuspendLayout()
        Me.tab_inscritos.SuspendLayout()
        CType(Me.dgv_inscritos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_egresados.SuspendLayout()
        CType(Me.dgv_egresados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_titulados.SuspendLayout()
        CType(Me.dgv_titulados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_bajas.SuspendLayout()
        CType(Me.dgv_bajas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '-----------------------------
        'b_generar
        '--------------------------------
        Me.b_generar.BackColor = System.Drawing.Color.White
        Me.b_generar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b_generar.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_generar.ForeColor = System.Drawing.Color.Blue
        Me.b_generar.Location = New System.Drawing.Point(285, 629)
        Me.b_generar.Name = "b_generar"
        Me.b_generar.Size = New System.Drawing.Size(238, 31)
        Me.b_generar.TabIndex = 0
        Me.b_generar.Text = "Generar"
        Me.b_generar.UseVisualStyleBackColor = False
        '-----------------------------
        'Label1
        '--------------------------------
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(6, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Fecha Inicio"
        '-----------------------------
        'dtp_fechai
        '--------------------------------
        Me.dtp_fechai.CalendarForeColor = System.Drawing.Color.Black
        Me.dtp_fechai.CalendarMonthBackground = System.Drawing.Color.White
        Me.dtp_fechai.Location = New System.Drawing.Point(9, 49)
        Me.dtp_fechai.Name = "dtp_fechai"
        Me.dtp_fechai.Size = New System.Drawing.Size(217, 20)
        Me.dtp_fechai.TabIndex = 2
        '-----------------------------
        'dtp_fechaf
        '--------------------------------
        Me.dtp_fechaf.CalendarForeColor = System.Drawing.Color.Black
        Me.dtp_fechaf.CalendarMonthBackground = System.Drawing.Color.White
        Me.dtp_fechaf.Location = New System.Drawing.Point(266, 49)
        Me.dtp_fechaf.Name = "dtp_fechaf"
        Me.dtp_fechaf.Size = New System.Drawing.Size(217, 20)
        Me.dtp_fechaf.TabIndex = 2
        '-----------------------------
        'Label2
        '--------------------------------
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(263, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Fecha Final"
        '-----------------------------
        'lab_espera
        '--------------------------------
        Me.lab_espera.BackColor = System.Drawing.Color.White
        Me.lab_espera.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_espera.Location = New System.Drawing.Point(32, 131)
        Me.lab_espera.Name = "lab_espera"
        Me.lab_espera.Size = New System.Drawing.Size(744, 460)
        Me.lab_espera.TabIndex = 4
        Me.lab_espera.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '-----------------------------
        'dgv_grupos
        '--------------------------------
        Me.dgv_grupos.AllowUserToAddRows = False
        Me.dgv_grupos.AllowUserToDeleteRows = False
        Me.dgv_grupos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_grupos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_grupos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgv_grupos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_grupos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CVE_MAT, Me.no_grupo, Me.ClaveGrupo, Me.MAESTRO, Me.HORARIO, Me.cve_esc})
        Me.dgv_grupos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_grupos.Name = "dgv_grupos"
        Me.dgv_grupos.ReadOnly = True
        Me.dgv_grupos.Size = New System.Drawing.Size(725, 432)
        Me.dgv_grupos.TabIndex = 0
        Me.dgv_grupos.Visible = False
        '-----------------------------
        'CVE_MAT
        '--------------------------------
        Me.CVE_MAT.HeaderText = "CVE_MAT"
        Me.CVE_MAT.Name = "CVE_MAT"
        Me.CVE_MAT.ReadOnly = True
        '-----------------------------
        'no_grupo
        '--------------------------------
        Me.no_grupo.HeaderText = "no_grupo"
        Me.no_grupo.Name = "no_grupo"
        Me.no_grupo.ReadOnly = True
        '-----------------------------
        'ClaveGrupo
        '--------------------------------
        Me.ClaveGrupo.HeaderText = "ClaveGrupo"
        Me.ClaveGrupo.Name = "ClaveGrupo"
        Me.ClaveGrupo.ReadOnly = True
        '-----------------------------
        'MAESTRO
        '--------------------------------
        Me.MAESTRO.HeaderText = "MAESTRO"
        Me.MAESTRO.Name = "MAESTRO"
        Me.MAESTRO.ReadOnly = True
        '-----------------------------
        'HORARIO
        '--------------------------------
        Me.HORARIO.HeaderText = "HORARIO"
        Me.HORARIO.Name = "HORARIO"
        Me.HORARIO.ReadOnly = True
        '-----------------------------
        'cve_esc
        '--------------------------------
        Me.cve_esc.HeaderText = "cve_esc"
        Me.cve_esc.Name = "cve_esc"
        Me.cve_esc.ReadOnly = True
        '-----------------------------
        'lab_grupos
        '--------------------------------
        Me.lab_grupos.AutoSize = True
        Me.lab_grupos.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_grupos.ForeColor = System.Drawing.Color.Blue
        Me.lab_grupos.Location = New System.Drawing.Point(7, 447)
        Me.lab_grupos.Name = "lab_grupos"
        Me.lab_grupos.Size = New System.Drawing.Size(14, 15)
        Me.lab_grupos.TabIndex = 0
        Me.lab_grupos.Text = "0"
        '-----------------------------
        'b_exportar_grupos
        '--------------------------------
        Me.b_exportar_grupos.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_exportar_grupos.Location = New System.Drawing.Point(650, 440)
        Me.b_exportar_grupos.Name = "b_exportar_grupos"
        Me.b_exportar_grupos.Size = New System.Drawing.Size(75, 25)
        Me.b_exportar_grupos.TabIndex = 0
        Me.b_exportar_grupos.Text = "exportar"
        Me.b_exportar_grupos.UseVisualStyleBackColor = True
        Me.b_exportar_grupos.Visible = False
        '-----------------------------
        'tb_datos
        '--------------------------------
        Me.tb_datos.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.tb_datos.Controls.Add(Me.tab_inscritos)
        Me.tb_datos.Controls.Add(Me.tab_egresados)
        Me.tb_datos.Controls.Add(Me.tab_titulados)
        Me.tb_datos.Controls.Add(Me.tab_bajas)
        Me.tb_datos.Location = New System.Drawing.Point(28, 131)
        Me.tb_datos.Multiline = True
        Me.tb_datos.Name = "tb_datos"
        Me.tb_datos.SelectedIndex = 0
        Me.tb_datos.Size = New System.Drawing.Size(752, 486)
        Me.tb_datos.TabIndex = 5
        '-----------------------------
        'tab_inscritos
        '--------------------------------
        Me.tab_inscritos.Controls.Add(Me.lab_inscritos)
        Me.tab_inscritos.Controls.Add(Me.dgv_inscritos)
        Me.tab_inscritos.Location = New System.Drawing.Point(4, 4)
        Me.tab_inscritos.Name = "tab_inscritos"
        Me.tab_inscritos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_inscritos.Size = New System.Drawing.Size(744, 460)
        Me.tab_inscritos.TabIndex = 0
        Me.tab_inscritos.Text = "Inscritos"
        Me.tab_inscritos.UseVisualStyleBackColor = True
        '-----------------------------
        'lab_inscritos
        '--------------------------------
        Me.lab_inscritos.AutoSize = True
        Me.lab_inscritos.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_inscritos.ForeColor = System.Drawing.Color.Blue
        Me.lab_inscritos.Location = New System.Drawing.Point(8, 437)
        Me.lab_inscritos.Name = "lab_inscritos"
        Me.lab_inscritos.Size = New System.Drawing.Size(14, 15)
        Me.lab_inscritos.TabIndex = 5
        Me.lab_inscritos.Text = "0"
        '-----------------------------
        'dgv_inscritos
        '--------------------------------
        Me.dgv_inscritos.AllowUserToAddRows = False
        Me.dgv_inscritos.AllowUserToDeleteRows = False
        Me.dgv_inscritos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_inscritos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgv_inscritos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_inscritos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_inscritos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_inscritos.Name = "dgv_inscritos"
        Me.dgv_inscritos.ReadOnly = True
        Me.dgv_inscritos.Size = New System.Drawing.Size(738, 454)
        Me.dgv_inscritos.TabIndex = 0
        Me.dgv_inscritos.Visible = False
        '-----------------------------
        'tab_egresados
        '--------------------------------
        Me.tab_egresados.Controls.Add(Me.lab_egresados)
        Me.tab_egresados.Controls.Add(Me.dgv_egresados)
        Me.tab_egresados.Location = New System.Drawing.Point(4, 4)
        Me.tab_egresados.Name = "tab_egresados"
        Me.tab_egresados.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_egresados.Size = New System.Drawing.Size(744, 460)
        Me.tab_egresados.TabIndex = 1
        Me.tab_egresados.Text = "Egresados"
        Me.tab_egresados.UseVisualStyleBackColor = True
        '-----------------------------
        'lab_egresados
        '--------------------------------
        Me.lab_egresados.AutoSize = True
        Me.lab_egresados.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_egresados.ForeColor = System.Drawing.Color.Blue
        Me.lab_egresados.Location = New System.Drawing.Point(8, 437)
        Me.lab_egresados.Name = "lab_egresados"
        Me.lab_egresados.Size = New System.Drawing.Size(14, 15)
        Me.lab_egresados.TabIndex = 5
        Me.lab_egresados.Text = "0"
        '-----------------------------
        'dgv_egresados
        '--------------------------------
        Me.dgv_egresados.AllowUserToAddRows = False
        Me.dgv_egresados.AllowUserToDeleteRows = False
        Me.dgv_egresados.BackgroundColor = System.Drawing.Color.White
        Me.dgv_egresados.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgv_egresados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_egresados.Location = New System.Drawing.Point(6, 7)
        Me.dgv_egresados.Name = "dgv_egresados"
        Me.dgv_egresados.ReadOnly = True
        Me.dgv_egresados.Size = New System.Drawing.Size(708, 423)
        Me.dgv_egresados.TabIndex = 1
        Me.dgv_egresados.Visible = False
        '-----------------------------
        'tab_titulados
        '--------------------------------
        Me.tab_titulados.Controls.Add(Me.lab_titulados)
        Me.tab_titulados.Controls.Add(Me.dgv_titulados)
        Me.tab_titulados.Location = New System.Drawing.Point(4, 4)
        Me.tab_titulados.Name = "tab_titulados"
        Me.tab_titulados.Size = New System.Drawing.Size(744, 460)
        Me.tab_titulados.TabIndex = 2
        Me.tab_titulados.Text = "Titulados"
        Me.tab_titulados.UseVisualStyleBackColor = True
        '-----------------------------
        'lab_titulados
        '--------------------------------
        Me.lab_titulados.AutoSize = True
        Me.lab_titulados.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_titulados.ForeColor = System.Drawing.Color.Blue
        Me.lab_titulados.Location = New System.Drawing.Point(8, 437)
        Me.lab_titulados.Name = "lab_titulados"
        Me.lab_titulados.Size = New System.Drawing.Size(14, 15)
        Me.lab_titulados.TabIndex = 5
        Me.lab_titulados.Text = "0"
        '-----------------------------
        'dgv_titulados
        '--------------------------------
        Me.dgv_titulados.AllowUserToAddRows = False
        Me.dgv_titulados.AllowUserToDeleteRows = False
        Me.dgv_titulados.BackgroundColor = System.Drawing.Color.White
        Me.dgv_titulados.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgv_titulados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_titulados.Location = New System.Drawing.Point(6, 7)
        Me.dgv_titulados.Name = "dgv_titulados"
        Me.dgv_titulados.ReadOnly = True
        Me.dgv_titulados.Size = New System.Drawing.Size(708, 423)
        Me.dgv_titulados.TabIndex = 1
        Me.dgv_titulados.Visible = False
        '-----------------------------
        'tab_bajas
        '--------------------------------
        Me.tab_bajas.Controls.Add(Me.lab_bajas)
        Me.tab_bajas.Controls.Add(Me.dgv_bajas)
        Me.tab_bajas.Location = New System.Drawing.Point(4, 4)
        Me.tab_bajas.Name = "tab_bajas"
        Me.tab_bajas.Size = New System.Drawing.Size(744, 460)
        Me.tab_bajas.TabIndex = 3
        Me.tab_bajas.Text = "Bajas"
        Me.tab_bajas.UseVisualStyleBackColor = True
        '-----------------------------
        'lab_bajas
        '--------------------------------
        Me.lab_bajas.AutoSize = True
        Me.lab_bajas.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_bajas.ForeColor = System.Drawing.Color.Blue
        Me.lab_bajas.Location = New System.Drawing.Point(8, 437)
        Me.lab_bajas.Name = "lab_bajas"
        Me.lab_bajas.Size = New System.Drawing.Size(14, 15)
        Me.lab_bajas.TabIndex = 4
        Me.lab_bajas.Text = "0"
        '-----------------------------
        'dgv_bajas
        '--------------------------------
        Me.dgv_bajas.AllowUserToAddRows = False
        Me.dgv_bajas.AllowUserToDeleteRows = False
        Me.dgv_bajas.BackgroundColor = System.Drawing.Color.White
        Me.dgv_bajas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgv_bajas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_bajas.Location = New System.Drawing.Point(6, 7)
        Me.dgv_bajas.Name = "dgv_bajas"
        Me.dgv_bajas.ReadOnly = True
        Me.dgv_bajas.Size = New System.Drawing.Size(708, 423)
        Me.dgv_bajas.TabIndex = 1
        Me.dgv_bajas.Visible = False
        '-----------------------------
        'ToolTip1
        '--------------------------------
        Me.ToolTip1.AutomaticDelay = 100
        '-----------------------------
        'b_exportar
        '--------------------------------
        Me.b_exportar.BackColor = System.Drawing.Color.White
        Me.b_exportar.BackgroundImage = Global.Estadisticas_SEP911.My.Resources.Resources.icono_excel
        Me.b_exportar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.b_exportar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b_exportar.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_exportar.ForeColor = System.Drawing.Color.Green
        Me.b_exportar.Location = New System.Drawing.Point(721, 629)
        Me.b_exportar.Name = "b_exportar"
        Me.b_exportar.Size = New System.Drawing.Size(64, 31)
        Me.b_exportar.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.b_exportar, "Exportar a Excel")
        Me.b_exportar.UseVisualStyleBackColor = False
        Me.b_exportar.Visible = False
        '-----------------------------
        'dtp_fechacorte
        '--------------------------------
        Me.dtp_fechacorte.CalendarForeColor = System.Drawing.Color.Black
        Me.dtp_fechacorte.CalendarMonthBackground = System.Drawing.Color.White
        Me.dtp_fechacorte.Checked = False
        Me.dtp_fechacorte.Location = New System.Drawing.Point(8, 49)
        Me.dtp_fechacorte.Name = "dtp_fechacorte"
        Me.dtp_fechacorte.ShowCheckBox = True
        Me.dtp_fechacorte.Size = New System.Drawing.Size(217, 20)
        Me.dtp_fechacorte.TabIndex = 2
        '-----------------------------
        'Label3
        '--------------------------------
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Navy
        Me.Label3.Location = New System.Drawing.Point(5, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Fecha  de corte"
        '-----------------------------
        'labCicloP
        '--------------------------------
        Me.labCicloP.AutoSize = True
        Me.labCicloP.ForeColor = System.Drawing.Color.DarkBlue
        Me.labCicloP.Location = New System.Drawing.Point(22, 638)
        Me.labCicloP.Name = "labCicloP"
        Me.labCicloP.Size = New System.Drawing.Size(74, 13)
        Me.labCicloP.TabIndex = 9
        Me.labCicloP.Text = "Ciclo Escolar: "
        '-----------------------------
        'labCicloPeriodo
        '--------------------------------
        Me.labCicloPeriodo.AutoSize = True
        Me.labCicloPeriodo.ForeColor = System.Drawing.Color.Red
        Me.labCicloPeriodo.Location = New System.Drawing.Point(104, 637)
        Me.labCicloPeriodo.Name = "labCicloPeriodo"
        Me.labCicloPeriodo.Size = New System.Drawing.Size(0, 13)
        Me.labCicloPeriodo.TabIndex = 10
        '-----------------------------
        'chbxMuestraPromedios
        '--------------------------------
        Me.chbxMuestraPromedios.AutoSize = True
        Me.chbxMuestraPromedios.Location = New System.Drawing.Point(11, 78)
        Me.chbxMuestraPromedios.Name = "chbxMuestraPromedios"
        Me.chbxMuestraPromedios.Size = New System.Drawing.Size(109, 17)
        Me.chbxMuestraPromedios.TabIndex = 11
        Me.chbxMuestraPromedios.Text = "Colocar Promedio"
        Me.chbxMuestraPromedios.UseVisualStyleBackColor = True
        '-----------------------------
        'GroupBox1
        '--------------------------------
        Me.GroupBox1.Controls.Add(Me.dtp_fechacorte)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.chbxMuestraPromedios)
        Me.GroupBox1.Location = New System.Drawing.Point(25, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(255, 100)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "INSCRITOS"
        '-----------------------------
        'GroupBox2
        '--------------------------------
        Me.GroupBox2.Controls.Add(Me.dtp_fechai)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.dtp_fechaf)
        Me.GroupBox2.Location = New System.Drawing.Point(302, 25)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(483, 100)
        Me.GroupBox2.TabIndex = 14
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "EGRESADOS, TITULADOS, BAJAS ..."
        '-----------------------------
        'Estadisticas911
        '--------------------------------
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(809, 671)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.labCicloPeriodo)
        Me.Controls.Add(Me.labCicloP)
        Me.Controls.Add(Me.b_exportar)
        Me.Controls.Add(Me.b_generar)
        Me.Controls.Add(Me.lab_espera)
        Me.Controls.Add(Me.tb_datos)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(825, 710)
        Me.MinimumSize = New System.Drawing.Size(825, 710)
        Me.Name = "Estadisticas911"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Estadísticas Sep 911"
        Me.TopMost = True
        CType(Me.dgv_grupos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tb_datos.ResumeLayout(False)
        Me.tab_inscritos.ResumeLayout(False)
        Me.tab_inscritos.PerformLayout()
        CType(Me.dgv_inscritos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_egresados.ResumeLayout(False)
        Me.tab_egresados.PerformLayout()
        CType(Me.dgv_egresados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_titulados.ResumeLayout(False)
        Me.tab_titulados.PerformLayout()
        CType(Me.dgv_titulados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_bajas.ResumeLayout(False)
        Me.tab_bajas.PerformLayout()
        CType(Me.dgv_bajas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents b_generar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtp_fechai As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtp_fechaf As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lab_espera As System.Windows.Forms.Label
    Friend WithEvents dgv_grupos As System.Windows.Forms.DataGridView
    Friend WithEvents CVE_MAT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents no_grupo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ClaveGrupo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MAESTRO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HORARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cve_esc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lab_grupos As System.Windows.Forms.Label
    Friend WithEvents b_exportar_grupos As System.Windows.Forms.Button
    Friend WithEvents tb_datos As System.Windows.Forms.TabControl
    Friend WithEvents tab_inscritos As System.Windows.Forms.TabPage
    Friend WithEvents tab_egresados As System.Windows.Forms.TabPage
    Friend WithEvents tab_titulados As System.Windows.Forms.TabPage
    Friend WithEvents tab_bajas As System.Windows.Forms.TabPage
    Friend WithEvents b_exportar As System.Windows.Forms.Button
    Friend WithEvents dgv_inscritos As System.Windows.Forms.DataGridView
    Friend WithEvents dgv_egresados As System.Windows.Forms.DataGridView
    Friend WithEvents dgv_titulados As System.Windows.Forms.DataGridView
    Friend WithEvents dgv_bajas As System.Windows.Forms.DataGridView
    Friend WithEvents lab_bajas As System.Windows.Forms.Label
    Friend WithEvents lab_inscritos As System.Windows.Forms.Label
    Friend WithEvents lab_egresados As System.Windows.Forms.Label
    Friend WithEvents lab_titulados As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents dtp_fechacorte As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents labCicloP As System.Windows.Forms.Label
    Friend WithEvents labCicloPeriodo As System.Windows.Forms.Label
    Friend WithEvents chbxMuestraPromedios As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
End Class
