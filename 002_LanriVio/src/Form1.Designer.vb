Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnCmsMroDet = New System.Windows.Forms.Button()
        Me.btnCmsMro = New System.Windows.Forms.Button()
        Me.btnMroOrd = New System.Windows.Forms.Button()
        Me.btnVtaCms = New System.Windows.Forms.Button()
        Me.btnCms = New System.Windows.Forms.Button()
        Me.btnPropTarj = New System.Windows.Forms.Button()
        Me.btnAct = New System.Windows.Forms.Button()
        Me.lblHorVta = New System.Windows.Forms.Label()
        Me.btnPlusDivididos = New System.Windows.Forms.Button()
        Me.btnVtasTipo = New System.Windows.Forms.Button()
        Me.btnCtasTransf = New System.Windows.Forms.Button()
        Me.lblFecVta = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnProp = New System.Windows.Forms.Button()
        Me.btnCort = New System.Windows.Forms.Button()
        Me.btnCanc = New System.Windows.Forms.Button()
        Me.btnMroAbr = New System.Windows.Forms.Button()
        Me.btnAudCtas = New System.Windows.Forms.Button()
        Me.btnVtasHora = New System.Windows.Forms.Button()
        Me.btnPluLoc = New System.Windows.Forms.Button()
        Me.btnPluTar = New System.Windows.Forms.Button()
        Me.btnPluPos = New System.Windows.Forms.Button()
        Me.btnAltMovImp = New System.Windows.Forms.Button()
        Me.btnPlu = New System.Windows.Forms.Button()
        Me.btnSub = New System.Windows.Forms.Button()
        Me.btnCat = New System.Windows.Forms.Button()
        Me.btnSup = New System.Windows.Forms.Button()
        Me.btnAltMovUni = New System.Windows.Forms.Button()
        Me.chkZro = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblLoc = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblPos = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.nudOrd = New System.Windows.Forms.NumericUpDown()
        Me.lblVer = New System.Windows.Forms.Label()
        Me.PBar1 = New System.Windows.Forms.ProgressBar()
        Me.dtpFec = New System.Windows.Forms.DateTimePicker()
        Me.sbaPrincipal = New System.Windows.Forms.StatusBar()
        Me.Licencia = New System.Windows.Forms.StatusBarPanel()
        Me.Nombre = New System.Windows.Forms.StatusBarPanel()
        Me.Servidor = New System.Windows.Forms.StatusBarPanel()
        Me.LicPc = New System.Windows.Forms.StatusBarPanel()
        Me.grdCta = New System.Windows.Forms.DataGrid()
        Me.grdCdx = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.grdCdx2 = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudOrd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Licencia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Nombre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Servidor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LicPc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdCta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdCdx2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.btnCmsMroDet)
        Me.GroupBox1.Controls.Add(Me.btnCmsMro)
        Me.GroupBox1.Controls.Add(Me.btnMroOrd)
        Me.GroupBox1.Controls.Add(Me.btnVtaCms)
        Me.GroupBox1.Controls.Add(Me.btnCms)
        Me.GroupBox1.Controls.Add(Me.btnPropTarj)
        Me.GroupBox1.Controls.Add(Me.btnAct)
        Me.GroupBox1.Controls.Add(Me.lblHorVta)
        Me.GroupBox1.Controls.Add(Me.btnPlusDivididos)
        Me.GroupBox1.Controls.Add(Me.btnVtasTipo)
        Me.GroupBox1.Controls.Add(Me.btnCtasTransf)
        Me.GroupBox1.Controls.Add(Me.lblFecVta)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.btnProp)
        Me.GroupBox1.Controls.Add(Me.btnCort)
        Me.GroupBox1.Controls.Add(Me.btnCanc)
        Me.GroupBox1.Controls.Add(Me.btnMroAbr)
        Me.GroupBox1.Controls.Add(Me.btnAudCtas)
        Me.GroupBox1.Controls.Add(Me.btnVtasHora)
        Me.GroupBox1.Controls.Add(Me.btnPluLoc)
        Me.GroupBox1.Controls.Add(Me.btnPluTar)
        Me.GroupBox1.Controls.Add(Me.btnPluPos)
        Me.GroupBox1.Controls.Add(Me.btnAltMovImp)
        Me.GroupBox1.Controls.Add(Me.btnPlu)
        Me.GroupBox1.Controls.Add(Me.btnSub)
        Me.GroupBox1.Controls.Add(Me.btnCat)
        Me.GroupBox1.Controls.Add(Me.btnSup)
        Me.GroupBox1.Controls.Add(Me.btnAltMovUni)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(643, 452)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Button1
        '
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.Location = New System.Drawing.Point(513, 88)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 64)
        Me.Button1.TabIndex = 142
        Me.Button1.Text = "Auditoria de Cajeros"
        Me.ToolTip1.SetToolTip(Me.Button1, "Auditoria de cuentas")
        '
        'btnCmsMroDet
        '
        Me.btnCmsMroDet.BackgroundImage = CType(resources.GetObject("btnCmsMroDet.BackgroundImage"), System.Drawing.Image)
        Me.btnCmsMroDet.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCmsMroDet.Location = New System.Drawing.Point(387, 88)
        Me.btnCmsMroDet.Name = "btnCmsMroDet"
        Me.btnCmsMroDet.Size = New System.Drawing.Size(120, 64)
        Me.btnCmsMroDet.TabIndex = 141
        Me.btnCmsMroDet.Text = "Comisiones detalle  por mesero"
        Me.ToolTip1.SetToolTip(Me.btnCmsMroDet, "Comisiones detalle  por vendedor")
        '
        'btnCmsMro
        '
        Me.btnCmsMro.BackgroundImage = CType(resources.GetObject("btnCmsMro.BackgroundImage"), System.Drawing.Image)
        Me.btnCmsMro.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCmsMro.Location = New System.Drawing.Point(387, 16)
        Me.btnCmsMro.Name = "btnCmsMro"
        Me.btnCmsMro.Size = New System.Drawing.Size(120, 64)
        Me.btnCmsMro.TabIndex = 140
        Me.btnCmsMro.Text = "Comisiones por mesero"
        Me.ToolTip1.SetToolTip(Me.btnCmsMro, "Comisiones")
        '
        'btnMroOrd
        '
        Me.btnMroOrd.BackgroundImage = CType(resources.GetObject("btnMroOrd.BackgroundImage"), System.Drawing.Image)
        Me.btnMroOrd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnMroOrd.Location = New System.Drawing.Point(261, 88)
        Me.btnMroOrd.Name = "btnMroOrd"
        Me.btnMroOrd.Size = New System.Drawing.Size(120, 64)
        Me.btnMroOrd.TabIndex = 139
        Me.btnMroOrd.Text = "Ventas por mesero que ordena"
        Me.ToolTip1.SetToolTip(Me.btnMroOrd, "Ventas de mesero que ordena")
        '
        'btnVtaCms
        '
        Me.btnVtaCms.BackgroundImage = CType(resources.GetObject("btnVtaCms.BackgroundImage"), System.Drawing.Image)
        Me.btnVtaCms.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnVtaCms.Location = New System.Drawing.Point(387, 232)
        Me.btnVtaCms.Name = "btnVtaCms"
        Me.btnVtaCms.Size = New System.Drawing.Size(120, 64)
        Me.btnVtaCms.TabIndex = 138
        Me.btnVtaCms.Text = "Comisiones detalle  por vendedor"
        Me.ToolTip1.SetToolTip(Me.btnVtaCms, "Comisiones detalle  por vendedor")
        '
        'btnCms
        '
        Me.btnCms.BackgroundImage = CType(resources.GetObject("btnCms.BackgroundImage"), System.Drawing.Image)
        Me.btnCms.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCms.Location = New System.Drawing.Point(387, 160)
        Me.btnCms.Name = "btnCms"
        Me.btnCms.Size = New System.Drawing.Size(120, 64)
        Me.btnCms.TabIndex = 137
        Me.btnCms.Text = "Comisiones por vendedor"
        Me.ToolTip1.SetToolTip(Me.btnCms, "Comisiones")
        '
        'btnPropTarj
        '
        Me.btnPropTarj.BackgroundImage = CType(resources.GetObject("btnPropTarj.BackgroundImage"), System.Drawing.Image)
        Me.btnPropTarj.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPropTarj.Location = New System.Drawing.Point(261, 232)
        Me.btnPropTarj.Name = "btnPropTarj"
        Me.btnPropTarj.Size = New System.Drawing.Size(120, 64)
        Me.btnPropTarj.TabIndex = 26
        Me.btnPropTarj.Text = "Propinas de mesero por número de tarjeta"
        Me.ToolTip1.SetToolTip(Me.btnPropTarj, "Propinas por mesero")
        '
        'btnAct
        '
        Me.btnAct.BackColor = System.Drawing.Color.Blue
        Me.btnAct.BackgroundImage = CType(resources.GetObject("btnAct.BackgroundImage"), System.Drawing.Image)
        Me.btnAct.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAct.ForeColor = System.Drawing.Color.White
        Me.btnAct.Image = CType(resources.GetObject("btnAct.Image"), System.Drawing.Image)
        Me.btnAct.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAct.Location = New System.Drawing.Point(513, 376)
        Me.btnAct.Name = "btnAct"
        Me.btnAct.Size = New System.Drawing.Size(120, 64)
        Me.btnAct.TabIndex = 135
        Me.btnAct.Text = " Actualizar Venta"
        Me.btnAct.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.btnAct, "Actualizar Venta")
        Me.btnAct.UseVisualStyleBackColor = False
        '
        'lblHorVta
        '
        Me.lblHorVta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHorVta.ForeColor = System.Drawing.Color.Red
        Me.lblHorVta.Location = New System.Drawing.Point(423, 425)
        Me.lblHorVta.Name = "lblHorVta"
        Me.lblHorVta.Size = New System.Drawing.Size(84, 15)
        Me.lblHorVta.TabIndex = 24
        Me.lblHorVta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblHorVta, "Hora de actualización")
        '
        'btnPlusDivididos
        '
        Me.btnPlusDivididos.BackgroundImage = CType(resources.GetObject("btnPlusDivididos.BackgroundImage"), System.Drawing.Image)
        Me.btnPlusDivididos.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPlusDivididos.Location = New System.Drawing.Point(387, 303)
        Me.btnPlusDivididos.Name = "btnPlusDivididos"
        Me.btnPlusDivididos.Size = New System.Drawing.Size(120, 64)
        Me.btnPlusDivididos.TabIndex = 23
        Me.btnPlusDivididos.Text = "Plus Divididos"
        Me.ToolTip1.SetToolTip(Me.btnPlusDivididos, "Plus Divididos")
        '
        'btnVtasTipo
        '
        Me.btnVtasTipo.BackgroundImage = CType(resources.GetObject("btnVtasTipo.BackgroundImage"), System.Drawing.Image)
        Me.btnVtasTipo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnVtasTipo.Location = New System.Drawing.Point(8, 303)
        Me.btnVtasTipo.Name = "btnVtasTipo"
        Me.btnVtasTipo.Size = New System.Drawing.Size(120, 64)
        Me.btnVtasTipo.TabIndex = 11
        Me.btnVtasTipo.Text = "Ventas por Tipo"
        Me.ToolTip1.SetToolTip(Me.btnVtasTipo, "Ventas por Tipo: Comedor, Para llevar, A domicilio, En auto")
        '
        'btnCtasTransf
        '
        Me.btnCtasTransf.BackgroundImage = CType(resources.GetObject("btnCtasTransf.BackgroundImage"), System.Drawing.Image)
        Me.btnCtasTransf.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCtasTransf.Location = New System.Drawing.Point(513, 303)
        Me.btnCtasTransf.Name = "btnCtasTransf"
        Me.btnCtasTransf.Size = New System.Drawing.Size(120, 64)
        Me.btnCtasTransf.TabIndex = 21
        Me.btnCtasTransf.Text = "Transferencias"
        Me.ToolTip1.SetToolTip(Me.btnCtasTransf, "Transferencias")
        '
        'lblFecVta
        '
        Me.lblFecVta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFecVta.ForeColor = System.Drawing.Color.Red
        Me.lblFecVta.Location = New System.Drawing.Point(356, 425)
        Me.lblFecVta.Name = "lblFecVta"
        Me.lblFecVta.Size = New System.Drawing.Size(67, 15)
        Me.lblFecVta.TabIndex = 14
        Me.lblFecVta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblFecVta, "Fecha de venta")
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(20, 376)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(77, 64)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, "Impresor paralelo de notas local")
        '
        'btnProp
        '
        Me.btnProp.BackgroundImage = CType(resources.GetObject("btnProp.BackgroundImage"), System.Drawing.Image)
        Me.btnProp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnProp.Location = New System.Drawing.Point(261, 160)
        Me.btnProp.Name = "btnProp"
        Me.btnProp.Size = New System.Drawing.Size(120, 64)
        Me.btnProp.TabIndex = 22
        Me.btnProp.Text = "Propinas por mesero"
        Me.ToolTip1.SetToolTip(Me.btnProp, "Propinas por mesero")
        '
        'btnCort
        '
        Me.btnCort.BackgroundImage = CType(resources.GetObject("btnCort.BackgroundImage"), System.Drawing.Image)
        Me.btnCort.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCort.Location = New System.Drawing.Point(513, 160)
        Me.btnCort.Name = "btnCort"
        Me.btnCort.Size = New System.Drawing.Size(120, 64)
        Me.btnCort.TabIndex = 13
        Me.btnCort.Text = "Cortesias y Descuentos"
        Me.ToolTip1.SetToolTip(Me.btnCort, "Cancelaciones")
        '
        'btnCanc
        '
        Me.btnCanc.BackgroundImage = CType(resources.GetObject("btnCanc.BackgroundImage"), System.Drawing.Image)
        Me.btnCanc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCanc.Location = New System.Drawing.Point(513, 232)
        Me.btnCanc.Name = "btnCanc"
        Me.btnCanc.Size = New System.Drawing.Size(120, 64)
        Me.btnCanc.TabIndex = 12
        Me.btnCanc.Text = "Cancelaciones"
        Me.ToolTip1.SetToolTip(Me.btnCanc, "Cancelaciones")
        '
        'btnMroAbr
        '
        Me.btnMroAbr.BackgroundImage = CType(resources.GetObject("btnMroAbr.BackgroundImage"), System.Drawing.Image)
        Me.btnMroAbr.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnMroAbr.Location = New System.Drawing.Point(261, 16)
        Me.btnMroAbr.Name = "btnMroAbr"
        Me.btnMroAbr.Size = New System.Drawing.Size(120, 64)
        Me.btnMroAbr.TabIndex = 15
        Me.btnMroAbr.Text = "Ventas por mesero que abre"
        Me.ToolTip1.SetToolTip(Me.btnMroAbr, "Ventas por mesero que abre")
        '
        'btnAudCtas
        '
        Me.btnAudCtas.BackgroundImage = CType(resources.GetObject("btnAudCtas.BackgroundImage"), System.Drawing.Image)
        Me.btnAudCtas.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAudCtas.Location = New System.Drawing.Point(513, 16)
        Me.btnAudCtas.Name = "btnAudCtas"
        Me.btnAudCtas.Size = New System.Drawing.Size(120, 64)
        Me.btnAudCtas.TabIndex = 10
        Me.btnAudCtas.Text = "Auditoria de Cuentas"
        Me.ToolTip1.SetToolTip(Me.btnAudCtas, "Auditoria de cuentas")
        '
        'btnVtasHora
        '
        Me.btnVtasHora.BackgroundImage = CType(resources.GetObject("btnVtasHora.BackgroundImage"), System.Drawing.Image)
        Me.btnVtasHora.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnVtasHora.Location = New System.Drawing.Point(8, 232)
        Me.btnVtasHora.Name = "btnVtasHora"
        Me.btnVtasHora.Size = New System.Drawing.Size(120, 64)
        Me.btnVtasHora.TabIndex = 9
        Me.btnVtasHora.Text = "Ventas por Hora"
        Me.ToolTip1.SetToolTip(Me.btnVtasHora, "Ventas por hora")
        '
        'btnPluLoc
        '
        Me.btnPluLoc.BackgroundImage = CType(resources.GetObject("btnPluLoc.BackgroundImage"), System.Drawing.Image)
        Me.btnPluLoc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPluLoc.Location = New System.Drawing.Point(134, 160)
        Me.btnPluLoc.Name = "btnPluLoc"
        Me.btnPluLoc.Size = New System.Drawing.Size(120, 64)
        Me.btnPluLoc.TabIndex = 8
        Me.btnPluLoc.Text = "Venta de Plus por localización"
        Me.ToolTip1.SetToolTip(Me.btnPluLoc, "Venta de Plus por localización")
        '
        'btnPluTar
        '
        Me.btnPluTar.BackgroundImage = CType(resources.GetObject("btnPluTar.BackgroundImage"), System.Drawing.Image)
        Me.btnPluTar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPluTar.Location = New System.Drawing.Point(134, 232)
        Me.btnPluTar.Name = "btnPluTar"
        Me.btnPluTar.Size = New System.Drawing.Size(120, 64)
        Me.btnPluTar.TabIndex = 7
        Me.btnPluTar.Text = "Venta de Plus por número de tarjeta"
        Me.ToolTip1.SetToolTip(Me.btnPluTar, "Venta de Plus por número de tarjeta")
        '
        'btnPluPos
        '
        Me.btnPluPos.BackgroundImage = CType(resources.GetObject("btnPluPos.BackgroundImage"), System.Drawing.Image)
        Me.btnPluPos.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPluPos.Location = New System.Drawing.Point(134, 88)
        Me.btnPluPos.Name = "btnPluPos"
        Me.btnPluPos.Size = New System.Drawing.Size(120, 64)
        Me.btnPluPos.TabIndex = 6
        Me.btnPluPos.Text = "Venta de Plus por terminal pos"
        Me.ToolTip1.SetToolTip(Me.btnPluPos, "Venta de Plus por terminal Pos")
        '
        'btnAltMovImp
        '
        Me.btnAltMovImp.BackgroundImage = CType(resources.GetObject("btnAltMovImp.BackgroundImage"), System.Drawing.Image)
        Me.btnAltMovImp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAltMovImp.Location = New System.Drawing.Point(134, 303)
        Me.btnAltMovImp.Name = "btnAltMovImp"
        Me.btnAltMovImp.Size = New System.Drawing.Size(120, 64)
        Me.btnAltMovImp.TabIndex = 4
        Me.btnAltMovImp.Text = "Alto movimiento Venta de Plus ordenado por importe"
        Me.ToolTip1.SetToolTip(Me.btnAltMovImp, "Venta de Plus ordenados por importe")
        '
        'btnPlu
        '
        Me.btnPlu.BackgroundImage = CType(resources.GetObject("btnPlu.BackgroundImage"), System.Drawing.Image)
        Me.btnPlu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPlu.Location = New System.Drawing.Point(134, 16)
        Me.btnPlu.Name = "btnPlu"
        Me.btnPlu.Size = New System.Drawing.Size(120, 64)
        Me.btnPlu.TabIndex = 3
        Me.btnPlu.Text = "Ventas por Plu"
        Me.ToolTip1.SetToolTip(Me.btnPlu, "Ventas por Plu")
        '
        'btnSub
        '
        Me.btnSub.BackgroundImage = CType(resources.GetObject("btnSub.BackgroundImage"), System.Drawing.Image)
        Me.btnSub.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSub.Location = New System.Drawing.Point(8, 160)
        Me.btnSub.Name = "btnSub"
        Me.btnSub.Size = New System.Drawing.Size(120, 64)
        Me.btnSub.TabIndex = 2
        Me.btnSub.Text = "Ventas por SubCategoria"
        Me.ToolTip1.SetToolTip(Me.btnSub, "Ventas por subcategoria")
        '
        'btnCat
        '
        Me.btnCat.BackgroundImage = CType(resources.GetObject("btnCat.BackgroundImage"), System.Drawing.Image)
        Me.btnCat.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCat.Location = New System.Drawing.Point(8, 88)
        Me.btnCat.Name = "btnCat"
        Me.btnCat.Size = New System.Drawing.Size(120, 64)
        Me.btnCat.TabIndex = 1
        Me.btnCat.Text = "Ventas por Categoria"
        Me.ToolTip1.SetToolTip(Me.btnCat, "Ventas por categoria")
        '
        'btnSup
        '
        Me.btnSup.BackgroundImage = CType(resources.GetObject("btnSup.BackgroundImage"), System.Drawing.Image)
        Me.btnSup.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSup.Location = New System.Drawing.Point(8, 16)
        Me.btnSup.Name = "btnSup"
        Me.btnSup.Size = New System.Drawing.Size(120, 64)
        Me.btnSup.TabIndex = 0
        Me.btnSup.Text = "Ventas por Supercategoria"
        Me.ToolTip1.SetToolTip(Me.btnSup, "Ventas por Supercategoria")
        '
        'btnAltMovUni
        '
        Me.btnAltMovUni.BackgroundImage = CType(resources.GetObject("btnAltMovUni.BackgroundImage"), System.Drawing.Image)
        Me.btnAltMovUni.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAltMovUni.Location = New System.Drawing.Point(261, 303)
        Me.btnAltMovUni.Name = "btnAltMovUni"
        Me.btnAltMovUni.Size = New System.Drawing.Size(120, 64)
        Me.btnAltMovUni.TabIndex = 5
        Me.btnAltMovUni.Text = "Alto movimiento Venta de Plus ordenado por cantidad"
        Me.ToolTip1.SetToolTip(Me.btnAltMovUni, "Venta de Plus ordenados por unidad")
        '
        'chkZro
        '
        Me.chkZro.AutoSize = True
        Me.chkZro.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkZro.Location = New System.Drawing.Point(142, 499)
        Me.chkZro.Name = "chkZro"
        Me.chkZro.Size = New System.Drawing.Size(126, 28)
        Me.chkZro.TabIndex = 143
        Me.chkZro.Text = "Precio cero"
        Me.ToolTip1.SetToolTip(Me.chkZro, "Precio cero")
        Me.chkZro.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblLoc)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.lblPos)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Location = New System.Drawing.Point(272, 466)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(90, 61)
        Me.GroupBox3.TabIndex = 20
        Me.GroupBox3.TabStop = False
        '
        'lblLoc
        '
        Me.lblLoc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoc.ForeColor = System.Drawing.Color.Blue
        Me.lblLoc.Location = New System.Drawing.Point(45, 27)
        Me.lblLoc.Name = "lblLoc"
        Me.lblLoc.Size = New System.Drawing.Size(37, 27)
        Me.lblLoc.TabIndex = 10
        Me.lblLoc.Text = "1"
        Me.lblLoc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblLoc, "Localización")
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(45, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 16)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Loc"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label2, "Localización")
        '
        'lblPos
        '
        Me.lblPos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPos.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPos.ForeColor = System.Drawing.Color.Blue
        Me.lblPos.Location = New System.Drawing.Point(8, 27)
        Me.lblPos.Name = "lblPos"
        Me.lblPos.Size = New System.Drawing.Size(37, 27)
        Me.lblPos.TabIndex = 8
        Me.lblPos.Text = " 05"
        Me.lblPos.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblPos, "Terminal Pos")
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(8, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 16)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Pos"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label4, "Terminal Pos")
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(28, 494)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(64, 24)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 5
        Me.PictureBox2.TabStop = False
        '
        'nudOrd
        '
        Me.nudOrd.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudOrd.Location = New System.Drawing.Point(8, 10)
        Me.nudOrd.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.nudOrd.Name = "nudOrd"
        Me.nudOrd.ReadOnly = True
        Me.nudOrd.Size = New System.Drawing.Size(45, 44)
        Me.nudOrd.TabIndex = 61
        Me.ToolTip1.SetToolTip(Me.nudOrd, "Venta del dia")
        '
        'lblVer
        '
        Me.lblVer.AutoSize = True
        Me.lblVer.ForeColor = System.Drawing.Color.Blue
        Me.lblVer.Location = New System.Drawing.Point(28, 478)
        Me.lblVer.Name = "lblVer"
        Me.lblVer.Size = New System.Drawing.Size(64, 13)
        Me.lblVer.TabIndex = 134
        Me.lblVer.Text = "1.2.5.10502"
        Me.ToolTip1.SetToolTip(Me.lblVer, "Versión")
        '
        'PBar1
        '
        Me.PBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PBar1.Location = New System.Drawing.Point(0, 534)
        Me.PBar1.Name = "PBar1"
        Me.PBar1.Size = New System.Drawing.Size(660, 16)
        Me.PBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PBar1.TabIndex = 136
        Me.ToolTip1.SetToolTip(Me.PBar1, "Avance")
        Me.PBar1.Visible = False
        '
        'dtpFec
        '
        Me.dtpFec.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpFec.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFec.Location = New System.Drawing.Point(59, 11)
        Me.dtpFec.Name = "dtpFec"
        Me.dtpFec.Size = New System.Drawing.Size(208, 44)
        Me.dtpFec.TabIndex = 60
        Me.ToolTip1.SetToolTip(Me.dtpFec, "Fecha de impresión")
        '
        'sbaPrincipal
        '
        Me.sbaPrincipal.Location = New System.Drawing.Point(0, 550)
        Me.sbaPrincipal.Name = "sbaPrincipal"
        Me.sbaPrincipal.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.Licencia, Me.Nombre, Me.Servidor, Me.LicPc})
        Me.sbaPrincipal.ShowPanels = True
        Me.sbaPrincipal.Size = New System.Drawing.Size(660, 22)
        Me.sbaPrincipal.TabIndex = 59
        '
        'Licencia
        '
        Me.Licencia.Icon = CType(resources.GetObject("Licencia.Icon"), System.Drawing.Icon)
        Me.Licencia.Name = "Licencia"
        Me.Licencia.ToolTipText = "Licencia autorizada"
        Me.Licencia.Width = 75
        '
        'Nombre
        '
        Me.Nombre.Name = "Nombre"
        Me.Nombre.ToolTipText = "Empresa autorizada"
        Me.Nombre.Width = 260
        '
        'Servidor
        '
        Me.Servidor.Icon = CType(resources.GetObject("Servidor.Icon"), System.Drawing.Icon)
        Me.Servidor.Name = "Servidor"
        Me.Servidor.ToolTipText = "Servidor autorizado"
        Me.Servidor.Width = 260
        '
        'LicPc
        '
        Me.LicPc.Name = "LicPc"
        Me.LicPc.ToolTipText = "Licencia Pc autorizada"
        Me.LicPc.Width = 48
        '
        'grdCta
        '
        Me.grdCta.CaptionBackColor = System.Drawing.Color.Red
        Me.grdCta.CaptionForeColor = System.Drawing.Color.White
        Me.grdCta.CaptionText = "CUENTAS"
        Me.grdCta.DataMember = ""
        Me.grdCta.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCta.Location = New System.Drawing.Point(31, 517)
        Me.grdCta.Name = "grdCta"
        Me.grdCta.ReadOnly = True
        Me.grdCta.Size = New System.Drawing.Size(12, 10)
        Me.grdCta.TabIndex = 137
        Me.grdCta.Visible = False
        '
        'grdCdx
        '
        Me.grdCdx.DataMember = ""
        Me.grdCdx.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCdx.Location = New System.Drawing.Point(49, 517)
        Me.grdCdx.Name = "grdCdx"
        Me.grdCdx.Size = New System.Drawing.Size(13, 10)
        Me.grdCdx.TabIndex = 138
        Me.grdCdx.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.grdCdx.Visible = False
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.grdCdx
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.MappingName = "TabCdx2"
        Me.DataGridTableStyle1.ReadOnly = True
        '
        'grdCdx2
        '
        Me.grdCdx2.DataMember = ""
        Me.grdCdx2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCdx2.Location = New System.Drawing.Point(68, 517)
        Me.grdCdx2.Name = "grdCdx2"
        Me.grdCdx2.Size = New System.Drawing.Size(13, 10)
        Me.grdCdx2.TabIndex = 139
        Me.grdCdx2.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle2})
        Me.grdCdx2.Visible = False
        '
        'DataGridTableStyle2
        '
        Me.DataGridTableStyle2.MappingName = "TabCdx2"
        Me.DataGridTableStyle2.ReadOnly = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.nudOrd)
        Me.GroupBox2.Controls.Add(Me.dtpFec)
        Me.GroupBox2.Location = New System.Drawing.Point(378, 466)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(273, 61)
        Me.GroupBox2.TabIndex = 62
        Me.GroupBox2.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.ClientSize = New System.Drawing.Size(660, 572)
        Me.Controls.Add(Me.chkZro)
        Me.Controls.Add(Me.grdCdx2)
        Me.Controls.Add(Me.grdCdx)
        Me.Controls.Add(Me.PBar1)
        Me.Controls.Add(Me.grdCta)
        Me.Controls.Add(Me.lblVer)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.sbaPrincipal)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VENTAS POS - Menú de reportes"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudOrd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Licencia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Nombre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Servidor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LicPc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdCta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdCdx2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
