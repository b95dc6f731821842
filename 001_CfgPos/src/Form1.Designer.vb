<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Form1
  Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

  'Form reemplaza a Dispose para limpiar la lista de componentes.
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Requerido por el Diseñador de Windows Forms
  Private components As System.ComponentModel.IContainer

  Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
  Friend WithEvents btnGrabar As System.Windows.Forms.Button
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents Label8 As System.Windows.Forms.Label
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
  Friend WithEvents ctxtServidor As ControlTextBoxString.clase_TextBoxString
  Friend WithEvents ctxtPos As ControlTextBoxString.clase_TextBoxString
  Friend WithEvents Label9 As System.Windows.Forms.Label
  Friend WithEvents ctxtLoc As ControlTextBoxString.clase_TextBoxString
  Friend WithEvents ctxtPswAct As ControlTextBoxString.clase_TextBoxString
  Friend WithEvents ctxtPswNue As ControlTextBoxString.clase_TextBoxString
  Friend WithEvents ctxtPswCnf As ControlTextBoxString.clase_TextBoxString
  Friend WithEvents sbaPrincipal As System.Windows.Forms.StatusBar
  Friend WithEvents Licencia As System.Windows.Forms.StatusBarPanel
  Friend WithEvents Nombre As System.Windows.Forms.StatusBarPanel
  Friend WithEvents LicPc As System.Windows.Forms.StatusBarPanel
  Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label10 As System.Windows.Forms.Label
  Friend WithEvents Label11 As System.Windows.Forms.Label
  Friend WithEvents Label12 As System.Windows.Forms.Label
  Friend WithEvents Label13 As System.Windows.Forms.Label
  Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
  Friend WithEvents Label15 As System.Windows.Forms.Label
  Friend WithEvents txtPluAut As ControlTextBoxEntero.clase_TextBoxEntero
  Friend WithEvents txtPluDom As ControlTextBoxEntero.clase_TextBoxEntero
  Friend WithEvents txtPluLle As ControlTextBoxEntero.clase_TextBoxEntero
  Friend WithEvents txtPluCom As ControlTextBoxEntero.clase_TextBoxEntero
  Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
  Friend WithEvents Label17 As System.Windows.Forms.Label
  Friend WithEvents txtPluCua As ControlTextBoxEntero.clase_TextBoxEntero
  Friend WithEvents lblVer As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents ctxtImpNotas As ControlTextBoxString.clase_TextBoxString
  Friend WithEvents chkImp As System.Windows.Forms.CheckBox
  Friend WithEvents txtPluCms As ControlTextBoxEntero.clase_TextBoxEntero
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
  Friend WithEvents Label16 As System.Windows.Forms.Label
  Friend WithEvents txtDepto As ControlTextBoxEntero.clase_TextBoxEntero
  Friend WithEvents Label14 As System.Windows.Forms.Label
  Friend WithEvents Label18 As System.Windows.Forms.Label
  Friend WithEvents txtCms1 As ControlTextBoxDecimal.clase_TextBoxDecimal
  Friend WithEvents txtCms2 As ControlTextBoxDecimal.clase_TextBoxDecimal
  Friend WithEvents chkAju As System.Windows.Forms.CheckBox
  Friend WithEvents txtDescBono As ControlTextBoxDecimal.clase_TextBoxDecimal
  Friend WithEvents Label19 As System.Windows.Forms.Label
  Friend WithEvents txtCatCms1 As ControlTextBoxEntero.clase_TextBoxEntero
  Friend WithEvents txtCatCms2 As ControlTextBoxEntero.clase_TextBoxEntero
  Friend WithEvents Label20 As System.Windows.Forms.Label
  Friend WithEvents chkZro As System.Windows.Forms.CheckBox
  Friend WithEvents Label22 As System.Windows.Forms.Label
  Friend WithEvents Label21 As System.Windows.Forms.Label
  Friend WithEvents txtHor1 As ControlTextBoxEntero.clase_TextBoxEntero
  Friend WithEvents txtHor2 As ControlTextBoxEntero.clase_TextBoxEntero
  Friend WithEvents chkTab3 As System.Windows.Forms.CheckBox
  Friend WithEvents Label23 As System.Windows.Forms.Label
  Friend WithEvents txtPorPro As ControlTextBoxDecimal.clase_TextBoxDecimal
  Friend WithEvents chkFilPorCaj As System.Windows.Forms.CheckBox
  Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox

  'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
  'Se puede modificar usando el Diseñador de Windows Forms.  
  'No lo modifique con el editor de código.
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
    Me.PictureBox2 = New System.Windows.Forms.PictureBox
    Me.btnGrabar = New System.Windows.Forms.Button
    Me.Label2 = New System.Windows.Forms.Label
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.ctxtPswCnf = New ControlTextBoxString.clase_TextBoxString
    Me.ctxtPswNue = New ControlTextBoxString.clase_TextBoxString
    Me.ctxtPswAct = New ControlTextBoxString.clase_TextBoxString
    Me.Label8 = New System.Windows.Forms.Label
    Me.Label7 = New System.Windows.Forms.Label
    Me.Label6 = New System.Windows.Forms.Label
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.ctxtServidor = New ControlTextBoxString.clase_TextBoxString
    Me.ctxtPos = New ControlTextBoxString.clase_TextBoxString
    Me.ctxtLoc = New ControlTextBoxString.clase_TextBoxString
    Me.Label9 = New System.Windows.Forms.Label
    Me.txtPluAut = New ControlTextBoxEntero.clase_TextBoxEntero
    Me.txtPluDom = New ControlTextBoxEntero.clase_TextBoxEntero
    Me.txtPluLle = New ControlTextBoxEntero.clase_TextBoxEntero
    Me.txtPluCom = New ControlTextBoxEntero.clase_TextBoxEntero
    Me.txtPluCua = New ControlTextBoxEntero.clase_TextBoxEntero
    Me.Label12 = New System.Windows.Forms.Label
    Me.Label11 = New System.Windows.Forms.Label
    Me.Label10 = New System.Windows.Forms.Label
    Me.Label1 = New System.Windows.Forms.Label
    Me.Label17 = New System.Windows.Forms.Label
    Me.lblVer = New System.Windows.Forms.Label
    Me.Label3 = New System.Windows.Forms.Label
    Me.PictureBox3 = New System.Windows.Forms.PictureBox
    Me.Label4 = New System.Windows.Forms.Label
    Me.ctxtImpNotas = New ControlTextBoxString.clase_TextBoxString
    Me.Label5 = New System.Windows.Forms.Label
    Me.txtPluCms = New ControlTextBoxEntero.clase_TextBoxEntero
    Me.Label14 = New System.Windows.Forms.Label
    Me.txtDepto = New ControlTextBoxEntero.clase_TextBoxEntero
    Me.Label16 = New System.Windows.Forms.Label
    Me.Label18 = New System.Windows.Forms.Label
    Me.txtCms1 = New ControlTextBoxDecimal.clase_TextBoxDecimal
    Me.txtCms2 = New ControlTextBoxDecimal.clase_TextBoxDecimal
    Me.chkAju = New System.Windows.Forms.CheckBox
    Me.txtDescBono = New ControlTextBoxDecimal.clase_TextBoxDecimal
    Me.Label19 = New System.Windows.Forms.Label
    Me.Label20 = New System.Windows.Forms.Label
    Me.txtCatCms2 = New ControlTextBoxEntero.clase_TextBoxEntero
    Me.txtCatCms1 = New ControlTextBoxEntero.clase_TextBoxEntero
    Me.txtHor2 = New ControlTextBoxEntero.clase_TextBoxEntero
    Me.txtHor1 = New ControlTextBoxEntero.clase_TextBoxEntero
    Me.Label21 = New System.Windows.Forms.Label
    Me.Label22 = New System.Windows.Forms.Label
    Me.chkTab3 = New System.Windows.Forms.CheckBox
    Me.sbaPrincipal = New System.Windows.Forms.StatusBar
    Me.Licencia = New System.Windows.Forms.StatusBarPanel
    Me.Nombre = New System.Windows.Forms.StatusBarPanel
    Me.LicPc = New System.Windows.Forms.StatusBarPanel
    Me.GroupBox2 = New System.Windows.Forms.GroupBox
    Me.Label13 = New System.Windows.Forms.Label
    Me.Label15 = New System.Windows.Forms.Label
    Me.GroupBox3 = New System.Windows.Forms.GroupBox
    Me.chkZro = New System.Windows.Forms.CheckBox
    Me.chkImp = New System.Windows.Forms.CheckBox
    Me.GroupBox4 = New System.Windows.Forms.GroupBox
    Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
    Me.GroupBox5 = New System.Windows.Forms.GroupBox
    Me.chkFilPorCaj = New System.Windows.Forms.CheckBox
    Me.txtPorPro = New ControlTextBoxDecimal.clase_TextBoxDecimal
    Me.Label23 = New System.Windows.Forms.Label
    CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox1.SuspendLayout()
    CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Licencia, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Nombre, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LicPc, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox2.SuspendLayout()
    Me.GroupBox3.SuspendLayout()
    Me.GroupBox4.SuspendLayout()
    CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox5.SuspendLayout()
    Me.SuspendLayout()
    '
    'PictureBox2
    '
    Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
    Me.PictureBox2.Location = New System.Drawing.Point(12, 413)
    Me.PictureBox2.Name = "PictureBox2"
    Me.PictureBox2.Size = New System.Drawing.Size(64, 24)
    Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
    Me.PictureBox2.TabIndex = 16
    Me.PictureBox2.TabStop = False
    '
    'btnGrabar
    '
    Me.btnGrabar.Image = CType(resources.GetObject("btnGrabar.Image"), System.Drawing.Image)
    Me.btnGrabar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnGrabar.Location = New System.Drawing.Point(287, 391)
    Me.btnGrabar.Name = "btnGrabar"
    Me.btnGrabar.Size = New System.Drawing.Size(64, 24)
    Me.btnGrabar.TabIndex = 9
    Me.btnGrabar.Text = "Grabar "
    Me.btnGrabar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.ToolTip1.SetToolTip(Me.btnGrabar, "Grabar")
    '
    'Label2
    '
    Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label2.Location = New System.Drawing.Point(11, 13)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(78, 20)
    Me.Label2.TabIndex = 12
    Me.Label2.Text = "Terminal Pos"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.ToolTip1.SetToolTip(Me.Label2, "Número de terminal pos")
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.ctxtPswCnf)
    Me.GroupBox1.Controls.Add(Me.ctxtPswNue)
    Me.GroupBox1.Controls.Add(Me.ctxtPswAct)
    Me.GroupBox1.Controls.Add(Me.Label8)
    Me.GroupBox1.Controls.Add(Me.Label7)
    Me.GroupBox1.Controls.Add(Me.Label6)
    Me.GroupBox1.Location = New System.Drawing.Point(33, 148)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(135, 86)
    Me.GroupBox1.TabIndex = 1
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Cambiar contraseña"
    '
    'ctxtPswCnf
    '
    Me.ctxtPswCnf.Location = New System.Drawing.Point(75, 56)
    Me.ctxtPswCnf.MaxLength = 10
    Me.ctxtPswCnf.Name = "ctxtPswCnf"
    Me.ctxtPswCnf.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
    Me.ctxtPswCnf.Size = New System.Drawing.Size(48, 20)
    Me.ctxtPswCnf.TabIndex = 2
    Me.ToolTip1.SetToolTip(Me.ctxtPswCnf, "Confirmar nueva contraseña")
    '
    'ctxtPswNue
    '
    Me.ctxtPswNue.Location = New System.Drawing.Point(75, 36)
    Me.ctxtPswNue.MaxLength = 10
    Me.ctxtPswNue.Name = "ctxtPswNue"
    Me.ctxtPswNue.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
    Me.ctxtPswNue.Size = New System.Drawing.Size(48, 20)
    Me.ctxtPswNue.TabIndex = 1
    Me.ToolTip1.SetToolTip(Me.ctxtPswNue, "Nueva contraseña")
    '
    'ctxtPswAct
    '
    Me.ctxtPswAct.Location = New System.Drawing.Point(75, 16)
    Me.ctxtPswAct.MaxLength = 10
    Me.ctxtPswAct.Name = "ctxtPswAct"
    Me.ctxtPswAct.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
    Me.ctxtPswAct.Size = New System.Drawing.Size(48, 20)
    Me.ctxtPswAct.TabIndex = 0
    Me.ToolTip1.SetToolTip(Me.ctxtPswAct, "Contraseña actual")
    '
    'Label8
    '
    Me.Label8.Location = New System.Drawing.Point(8, 60)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(56, 16)
    Me.Label8.TabIndex = 3
    Me.Label8.Text = "Confirmar"
    Me.ToolTip1.SetToolTip(Me.Label8, "Confirmar nueva contraseña")
    '
    'Label7
    '
    Me.Label7.Location = New System.Drawing.Point(8, 40)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(56, 16)
    Me.Label7.TabIndex = 2
    Me.Label7.Text = "Nueva"
    Me.ToolTip1.SetToolTip(Me.Label7, "Nueva contraseña")
    '
    'Label6
    '
    Me.Label6.Location = New System.Drawing.Point(8, 20)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(56, 16)
    Me.Label6.TabIndex = 1
    Me.Label6.Text = "Actual"
    Me.ToolTip1.SetToolTip(Me.Label6, "Contraseña actual")
    '
    'ctxtServidor
    '
    Me.ctxtServidor.Location = New System.Drawing.Point(11, 49)
    Me.ctxtServidor.MaxLength = 60
    Me.ctxtServidor.Name = "ctxtServidor"
    Me.ctxtServidor.Size = New System.Drawing.Size(181, 20)
    Me.ctxtServidor.TabIndex = 2
    Me.ToolTip1.SetToolTip(Me.ctxtServidor, "Nombre del servidor Sierra.   Asume local si no indica servidor.  Enter para vali" & _
            "dar servidor.  Ejemplo = Servidor")
    '
    'ctxtPos
    '
    Me.ctxtPos.Location = New System.Drawing.Point(89, 13)
    Me.ctxtPos.MaxLength = 2
    Me.ctxtPos.Name = "ctxtPos"
    Me.ctxtPos.Size = New System.Drawing.Size(24, 20)
    Me.ctxtPos.TabIndex = 0
    Me.ToolTip1.SetToolTip(Me.ctxtPos, "Número de terminal pos")
    '
    'ctxtLoc
    '
    Me.ctxtLoc.Location = New System.Drawing.Point(176, 13)
    Me.ctxtLoc.MaxLength = 1
    Me.ctxtLoc.Name = "ctxtLoc"
    Me.ctxtLoc.Size = New System.Drawing.Size(16, 20)
    Me.ctxtLoc.TabIndex = 1
    Me.ToolTip1.SetToolTip(Me.ctxtLoc, "Número de localización")
    '
    'Label9
    '
    Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label9.Location = New System.Drawing.Point(141, 13)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(35, 20)
    Me.Label9.TabIndex = 23
    Me.Label9.Text = "Loc"
    Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.ToolTip1.SetToolTip(Me.Label9, "Número de Localización")
    '
    'txtPluAut
    '
    Me.txtPluAut.Location = New System.Drawing.Point(83, 86)
    Me.txtPluAut.MaxLength = 5
    Me.txtPluAut.Name = "txtPluAut"
    Me.txtPluAut.Size = New System.Drawing.Size(40, 20)
    Me.txtPluAut.TabIndex = 3
    Me.ToolTip1.SetToolTip(Me.txtPluAut, "Plu automovil")
    '
    'txtPluDom
    '
    Me.txtPluDom.Location = New System.Drawing.Point(83, 66)
    Me.txtPluDom.MaxLength = 5
    Me.txtPluDom.Name = "txtPluDom"
    Me.txtPluDom.Size = New System.Drawing.Size(40, 20)
    Me.txtPluDom.TabIndex = 2
    Me.ToolTip1.SetToolTip(Me.txtPluDom, "Plu servicio a domicilio")
    '
    'txtPluLle
    '
    Me.txtPluLle.Location = New System.Drawing.Point(83, 46)
    Me.txtPluLle.MaxLength = 5
    Me.txtPluLle.Name = "txtPluLle"
    Me.txtPluLle.Size = New System.Drawing.Size(40, 20)
    Me.txtPluLle.TabIndex = 1
    Me.ToolTip1.SetToolTip(Me.txtPluLle, "Plu para llevar")
    '
    'txtPluCom
    '
    Me.txtPluCom.Location = New System.Drawing.Point(83, 26)
    Me.txtPluCom.MaxLength = 5
    Me.txtPluCom.Name = "txtPluCom"
    Me.txtPluCom.Size = New System.Drawing.Size(40, 20)
    Me.txtPluCom.TabIndex = 0
    Me.ToolTip1.SetToolTip(Me.txtPluCom, "Plu de comedor")
    '
    'txtPluCua
    '
    Me.txtPluCua.Location = New System.Drawing.Point(83, 10)
    Me.txtPluCua.MaxLength = 5
    Me.txtPluCua.Name = "txtPluCua"
    Me.txtPluCua.Size = New System.Drawing.Size(40, 20)
    Me.txtPluCua.TabIndex = 0
    Me.ToolTip1.SetToolTip(Me.txtPluCua, "Plu de cargo a cuartos")
    '
    'Label12
    '
    Me.Label12.Location = New System.Drawing.Point(8, 90)
    Me.Label12.Name = "Label12"
    Me.Label12.Size = New System.Drawing.Size(48, 16)
    Me.Label12.TabIndex = 7
    Me.Label12.Text = "En auto"
    Me.ToolTip1.SetToolTip(Me.Label12, "Plu automovil")
    '
    'Label11
    '
    Me.Label11.Location = New System.Drawing.Point(8, 70)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(64, 16)
    Me.Label11.TabIndex = 6
    Me.Label11.Text = "A Domicilio"
    Me.ToolTip1.SetToolTip(Me.Label11, "Plu servicio a domicilio")
    '
    'Label10
    '
    Me.Label10.Location = New System.Drawing.Point(8, 50)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(64, 16)
    Me.Label10.TabIndex = 5
    Me.Label10.Text = "Para Llevar"
    Me.ToolTip1.SetToolTip(Me.Label10, "Plu para llevar")
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(8, 30)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(56, 16)
    Me.Label1.TabIndex = 4
    Me.Label1.Text = "Comedor"
    Me.ToolTip1.SetToolTip(Me.Label1, "Plu de comedor")
    '
    'Label17
    '
    Me.Label17.Location = New System.Drawing.Point(8, 14)
    Me.Label17.Name = "Label17"
    Me.Label17.Size = New System.Drawing.Size(48, 16)
    Me.Label17.TabIndex = 9
    Me.Label17.Text = "Cuartos"
    Me.ToolTip1.SetToolTip(Me.Label17, "Plu de cargo a cuartos")
    '
    'lblVer
    '
    Me.lblVer.AutoSize = True
    Me.lblVer.ForeColor = System.Drawing.Color.Blue
    Me.lblVer.Location = New System.Drawing.Point(12, 397)
    Me.lblVer.Name = "lblVer"
    Me.lblVer.Size = New System.Drawing.Size(64, 13)
    Me.lblVer.TabIndex = 134
    Me.lblVer.Text = "1.2.5.10502"
    Me.ToolTip1.SetToolTip(Me.lblVer, "Versión")
    '
    'Label3
    '
    Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.Location = New System.Drawing.Point(11, 33)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(181, 16)
    Me.Label3.TabIndex = 63
    Me.Label3.Text = "Nombre del servidor"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
    Me.ToolTip1.SetToolTip(Me.Label3, "Nombre del servidor")
    '
    'PictureBox3
    '
    Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
    Me.PictureBox3.Location = New System.Drawing.Point(61, 286)
    Me.PictureBox3.Name = "PictureBox3"
    Me.PictureBox3.Size = New System.Drawing.Size(88, 78)
    Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
    Me.PictureBox3.TabIndex = 64
    Me.PictureBox3.TabStop = False
    Me.ToolTip1.SetToolTip(Me.PictureBox3, "Impresor paralelo de notas local")
    '
    'Label4
    '
    Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.Location = New System.Drawing.Point(11, 69)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(181, 16)
    Me.Label4.TabIndex = 66
    Me.Label4.Text = "Impresor de notas"
    Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
    Me.ToolTip1.SetToolTip(Me.Label4, "Nombre del impresor de notas.  Indicar ruta completa.")
    '
    'ctxtImpNotas
    '
    Me.ctxtImpNotas.Location = New System.Drawing.Point(11, 85)
    Me.ctxtImpNotas.MaxLength = 60
    Me.ctxtImpNotas.Name = "ctxtImpNotas"
    Me.ctxtImpNotas.Size = New System.Drawing.Size(181, 20)
    Me.ctxtImpNotas.TabIndex = 3
    Me.ToolTip1.SetToolTip(Me.ctxtImpNotas, "Nombre del impresor de notas.  Indicar ruta completa. Ejemplo \\Pc\PP8000")
    '
    'Label5
    '
    Me.Label5.Location = New System.Drawing.Point(8, 34)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(88, 16)
    Me.Label5.TabIndex = 10
    Me.Label5.Text = "Comisiones plu"
    Me.ToolTip1.SetToolTip(Me.Label5, "Subcategoria de comisiones")
    '
    'txtPluCms
    '
    Me.txtPluCms.Location = New System.Drawing.Point(102, 30)
    Me.txtPluCms.MaxLength = 2
    Me.txtPluCms.Name = "txtPluCms"
    Me.txtPluCms.Size = New System.Drawing.Size(21, 20)
    Me.txtPluCms.TabIndex = 1
    Me.ToolTip1.SetToolTip(Me.txtPluCms, "Categoria de plus sujetos a comisiones")
    '
    'Label14
    '
    Me.Label14.Location = New System.Drawing.Point(6, 16)
    Me.Label14.Name = "Label14"
    Me.Label14.Size = New System.Drawing.Size(77, 16)
    Me.Label14.TabIndex = 10
    Me.Label14.Text = "Departamento"
    Me.ToolTip1.SetToolTip(Me.Label14, "Departamento para plu sujeto a comision por mesero")
    '
    'txtDepto
    '
    Me.txtDepto.Location = New System.Drawing.Point(89, 12)
    Me.txtDepto.MaxLength = 5
    Me.txtDepto.Name = "txtDepto"
    Me.txtDepto.Size = New System.Drawing.Size(34, 20)
    Me.txtDepto.TabIndex = 0
    Me.ToolTip1.SetToolTip(Me.txtDepto, "Departamento para plu sujeto a comision por mesero. Comisión en tabla 3")
    '
    'Label16
    '
    Me.Label16.Location = New System.Drawing.Point(6, 56)
    Me.Label16.Name = "Label16"
    Me.Label16.Size = New System.Drawing.Size(77, 16)
    Me.Label16.TabIndex = 12
    Me.Label16.Text = "Comision %1"
    Me.ToolTip1.SetToolTip(Me.Label16, "Porcentaje de comision al 1er lugar")
    '
    'Label18
    '
    Me.Label18.Location = New System.Drawing.Point(6, 76)
    Me.Label18.Name = "Label18"
    Me.Label18.Size = New System.Drawing.Size(77, 16)
    Me.Label18.TabIndex = 14
    Me.Label18.Text = "Comision %2"
    Me.ToolTip1.SetToolTip(Me.Label18, "Porcentaje de comision del 2do lugar en adelante")
    '
    'txtCms1
    '
    Me.txtCms1.Location = New System.Drawing.Point(89, 52)
    Me.txtCms1.MaxLength = 5
    Me.txtCms1.Name = "txtCms1"
    Me.txtCms1.Size = New System.Drawing.Size(34, 20)
    Me.txtCms1.TabIndex = 3
    Me.txtCms1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.ToolTip1.SetToolTip(Me.txtCms1, "Porcentaje de comision por mesero al 1er lugar")
    '
    'txtCms2
    '
    Me.txtCms2.Location = New System.Drawing.Point(89, 72)
    Me.txtCms2.MaxLength = 5
    Me.txtCms2.Name = "txtCms2"
    Me.txtCms2.Size = New System.Drawing.Size(34, 20)
    Me.txtCms2.TabIndex = 4
    Me.txtCms2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.ToolTip1.SetToolTip(Me.txtCms2, "Porcentaje de comision por mesero del 2do lugar en adelante")
    '
    'chkAju
    '
    Me.chkAju.AutoSize = True
    Me.chkAju.Location = New System.Drawing.Point(5, 93)
    Me.chkAju.Name = "chkAju"
    Me.chkAju.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.chkAju.Size = New System.Drawing.Size(115, 17)
    Me.chkAju.TabIndex = 5
    Me.chkAju.Text = "No comision ajuste"
    Me.ToolTip1.SetToolTip(Me.chkAju, "No aplicar comision si la cuenta tiene cortesias y descuentos")
    Me.chkAju.UseVisualStyleBackColor = True
    '
    'txtDescBono
    '
    Me.txtDescBono.Location = New System.Drawing.Point(89, 128)
    Me.txtDescBono.MaxLength = 5
    Me.txtDescBono.Name = "txtDescBono"
    Me.txtDescBono.Size = New System.Drawing.Size(34, 20)
    Me.txtDescBono.TabIndex = 6
    Me.txtDescBono.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.ToolTip1.SetToolTip(Me.txtDescBono, "Porcentaje a descontar del bono para pago de comisiones")
    '
    'Label19
    '
    Me.Label19.Location = New System.Drawing.Point(6, 132)
    Me.Label19.Name = "Label19"
    Me.Label19.Size = New System.Drawing.Size(77, 16)
    Me.Label19.TabIndex = 18
    Me.Label19.Text = "Desc Bono %"
    Me.ToolTip1.SetToolTip(Me.Label19, "Porcentaje a descontar del bono para pago de comisiones")
    '
    'Label20
    '
    Me.Label20.Location = New System.Drawing.Point(8, 54)
    Me.Label20.Name = "Label20"
    Me.Label20.Size = New System.Drawing.Size(72, 16)
    Me.Label20.TabIndex = 12
    Me.Label20.Text = "Vendedores"
    Me.ToolTip1.SetToolTip(Me.Label20, "Categoria de vendedores")
    '
    'txtCatCms2
    '
    Me.txtCatCms2.Location = New System.Drawing.Point(102, 50)
    Me.txtCatCms2.MaxLength = 2
    Me.txtCatCms2.Name = "txtCatCms2"
    Me.txtCatCms2.Size = New System.Drawing.Size(21, 20)
    Me.txtCatCms2.TabIndex = 3
    Me.ToolTip1.SetToolTip(Me.txtCatCms2, "Categoria de vendedores")
    '
    'txtCatCms1
    '
    Me.txtCatCms1.Location = New System.Drawing.Point(80, 50)
    Me.txtCatCms1.MaxLength = 2
    Me.txtCatCms1.Name = "txtCatCms1"
    Me.txtCatCms1.Size = New System.Drawing.Size(21, 20)
    Me.txtCatCms1.TabIndex = 2
    Me.ToolTip1.SetToolTip(Me.txtCatCms1, "Categoria de vendedores")
    '
    'txtHor2
    '
    Me.txtHor2.Location = New System.Drawing.Point(89, 32)
    Me.txtHor2.MaxLength = 5
    Me.txtHor2.Name = "txtHor2"
    Me.txtHor2.Size = New System.Drawing.Size(34, 20)
    Me.txtHor2.TabIndex = 2
    Me.ToolTip1.SetToolTip(Me.txtHor2, "Horario final")
    '
    'txtHor1
    '
    Me.txtHor1.Location = New System.Drawing.Point(55, 32)
    Me.txtHor1.MaxLength = 5
    Me.txtHor1.Name = "txtHor1"
    Me.txtHor1.Size = New System.Drawing.Size(34, 20)
    Me.txtHor1.TabIndex = 1
    Me.ToolTip1.SetToolTip(Me.txtHor1, "Horario inicial")
    '
    'Label21
    '
    Me.Label21.Location = New System.Drawing.Point(7, 35)
    Me.Label21.Name = "Label21"
    Me.Label21.Size = New System.Drawing.Size(46, 16)
    Me.Label21.TabIndex = 21
    Me.Label21.Text = "Horario"
    Me.ToolTip1.SetToolTip(Me.Label21, "Comisión tabla 3 por horario")
    '
    'Label22
    '
    Me.Label22.AutoSize = True
    Me.Label22.ForeColor = System.Drawing.Color.Red
    Me.Label22.Location = New System.Drawing.Point(7, 154)
    Me.Label22.Name = "Label22"
    Me.Label22.Size = New System.Drawing.Size(124, 13)
    Me.Label22.TabIndex = 22
    Me.Label22.Text = "* Depto 9999 todo el día"
    Me.ToolTip1.SetToolTip(Me.Label22, "Departamento 9999 se aplica comisión de tabla 3  todo el día")
    '
    'chkTab3
    '
    Me.chkTab3.AutoSize = True
    Me.chkTab3.Location = New System.Drawing.Point(6, 110)
    Me.chkTab3.Name = "chkTab3"
    Me.chkTab3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.chkTab3.Size = New System.Drawing.Size(114, 17)
    Me.chkTab3.TabIndex = 68
    Me.chkTab3.Text = "Utilizar tabla cms 3"
    Me.ToolTip1.SetToolTip(Me.chkTab3, "Utilizar comisión de tabla 3 de precios en lugar de porcentajes")
    Me.chkTab3.UseVisualStyleBackColor = True
    '
    'sbaPrincipal
    '
    Me.sbaPrincipal.Location = New System.Drawing.Point(0, 443)
    Me.sbaPrincipal.Name = "sbaPrincipal"
    Me.sbaPrincipal.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.Licencia, Me.Nombre, Me.LicPc})
    Me.sbaPrincipal.ShowPanels = True
    Me.sbaPrincipal.Size = New System.Drawing.Size(360, 22)
    Me.sbaPrincipal.TabIndex = 58
    Me.sbaPrincipal.Text = "StatusBar1"
    '
    'Licencia
    '
    Me.Licencia.Icon = CType(resources.GetObject("Licencia.Icon"), System.Drawing.Icon)
    Me.Licencia.Name = "Licencia"
    Me.Licencia.ToolTipText = "Licencia autorizada"
    Me.Licencia.Width = 65
    '
    'Nombre
    '
    Me.Nombre.Name = "Nombre"
    Me.Nombre.ToolTipText = "Empresa autorizada"
    Me.Nombre.Width = 238
    '
    'LicPc
    '
    Me.LicPc.Name = "LicPc"
    Me.LicPc.ToolTipText = "Licencia Pc autorizada"
    Me.LicPc.Width = 45
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.Label13)
    Me.GroupBox2.Controls.Add(Me.Label12)
    Me.GroupBox2.Controls.Add(Me.Label11)
    Me.GroupBox2.Controls.Add(Me.Label10)
    Me.GroupBox2.Controls.Add(Me.Label1)
    Me.GroupBox2.Controls.Add(Me.txtPluAut)
    Me.GroupBox2.Controls.Add(Me.txtPluDom)
    Me.GroupBox2.Controls.Add(Me.txtPluLle)
    Me.GroupBox2.Controls.Add(Me.txtPluCom)
    Me.GroupBox2.Controls.Add(Me.Label15)
    Me.GroupBox2.Location = New System.Drawing.Point(216, 8)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(135, 112)
    Me.GroupBox2.TabIndex = 2
    Me.GroupBox2.TabStop = False
    '
    'Label13
    '
    Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label13.Location = New System.Drawing.Point(83, 10)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(40, 16)
    Me.Label13.TabIndex = 8
    Me.Label13.Text = "PLU"
    Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'Label15
    '
    Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label15.ForeColor = System.Drawing.Color.Blue
    Me.Label15.Location = New System.Drawing.Point(8, 10)
    Me.Label15.Name = "Label15"
    Me.Label15.Size = New System.Drawing.Size(72, 16)
    Me.Label15.TabIndex = 61
    Me.Label15.Text = "Ventas por tipo"
    '
    'GroupBox3
    '
    Me.GroupBox3.Controls.Add(Me.Label23)
    Me.GroupBox3.Controls.Add(Me.txtPorPro)
    Me.GroupBox3.Controls.Add(Me.chkFilPorCaj)
    Me.GroupBox3.Controls.Add(Me.chkZro)
    Me.GroupBox3.Controls.Add(Me.chkImp)
    Me.GroupBox3.Controls.Add(Me.Label4)
    Me.GroupBox3.Controls.Add(Me.ctxtImpNotas)
    Me.GroupBox3.Controls.Add(Me.PictureBox3)
    Me.GroupBox3.Controls.Add(Me.Label3)
    Me.GroupBox3.Controls.Add(Me.Label2)
    Me.GroupBox3.Controls.Add(Me.GroupBox1)
    Me.GroupBox3.Controls.Add(Me.ctxtPos)
    Me.GroupBox3.Controls.Add(Me.Label9)
    Me.GroupBox3.Controls.Add(Me.ctxtLoc)
    Me.GroupBox3.Controls.Add(Me.ctxtServidor)
    Me.GroupBox3.Location = New System.Drawing.Point(8, 8)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.Size = New System.Drawing.Size(200, 371)
    Me.GroupBox3.TabIndex = 0
    Me.GroupBox3.TabStop = False
    '
    'chkZro
    '
    Me.chkZro.AutoSize = True
    Me.chkZro.Location = New System.Drawing.Point(11, 127)
    Me.chkZro.Name = "chkZro"
    Me.chkZro.Size = New System.Drawing.Size(113, 17)
    Me.chkZro.TabIndex = 67
    Me.chkZro.Text = "Exhibir precio cero"
    Me.chkZro.UseVisualStyleBackColor = True
    '
    'chkImp
    '
    Me.chkImp.AutoSize = True
    Me.chkImp.Location = New System.Drawing.Point(11, 110)
    Me.chkImp.Name = "chkImp"
    Me.chkImp.Size = New System.Drawing.Size(138, 17)
    Me.chkImp.TabIndex = 4
    Me.chkImp.Text = "Exhibir antes de imprimir"
    Me.chkImp.UseVisualStyleBackColor = True
    '
    'GroupBox4
    '
    Me.GroupBox4.Controls.Add(Me.txtCatCms1)
    Me.GroupBox4.Controls.Add(Me.txtCatCms2)
    Me.GroupBox4.Controls.Add(Me.Label20)
    Me.GroupBox4.Controls.Add(Me.txtPluCms)
    Me.GroupBox4.Controls.Add(Me.Label5)
    Me.GroupBox4.Controls.Add(Me.Label17)
    Me.GroupBox4.Controls.Add(Me.txtPluCua)
    Me.GroupBox4.Location = New System.Drawing.Point(216, 122)
    Me.GroupBox4.Name = "GroupBox4"
    Me.GroupBox4.Size = New System.Drawing.Size(135, 81)
    Me.GroupBox4.TabIndex = 3
    Me.GroupBox4.TabStop = False
    '
    'ErrorProv
    '
    Me.ErrorProv.ContainerControl = Me
    '
    'GroupBox5
    '
    Me.GroupBox5.Controls.Add(Me.chkTab3)
    Me.GroupBox5.Controls.Add(Me.Label22)
    Me.GroupBox5.Controls.Add(Me.Label21)
    Me.GroupBox5.Controls.Add(Me.txtHor1)
    Me.GroupBox5.Controls.Add(Me.txtHor2)
    Me.GroupBox5.Controls.Add(Me.txtDescBono)
    Me.GroupBox5.Controls.Add(Me.Label19)
    Me.GroupBox5.Controls.Add(Me.chkAju)
    Me.GroupBox5.Controls.Add(Me.txtCms2)
    Me.GroupBox5.Controls.Add(Me.txtCms1)
    Me.GroupBox5.Controls.Add(Me.Label18)
    Me.GroupBox5.Controls.Add(Me.Label16)
    Me.GroupBox5.Controls.Add(Me.txtDepto)
    Me.GroupBox5.Controls.Add(Me.Label14)
    Me.GroupBox5.Location = New System.Drawing.Point(216, 205)
    Me.GroupBox5.Name = "GroupBox5"
    Me.GroupBox5.Size = New System.Drawing.Size(135, 174)
    Me.GroupBox5.TabIndex = 4
    Me.GroupBox5.TabStop = False
    '
    'chkFilPorCaj
    '
    Me.chkFilPorCaj.AutoSize = True
    Me.chkFilPorCaj.Location = New System.Drawing.Point(11, 240)
    Me.chkFilPorCaj.Name = "chkFilPorCaj"
    Me.chkFilPorCaj.Size = New System.Drawing.Size(144, 17)
    Me.chkFilPorCaj.TabIndex = 68
    Me.chkFilPorCaj.Text = "Filtrar propinas por cajero"
    Me.chkFilPorCaj.UseVisualStyleBackColor = True
    '
    'txtPorPro
    '
    Me.txtPorPro.Location = New System.Drawing.Point(11, 255)
    Me.txtPorPro.MaxLength = 5
    Me.txtPorPro.Name = "txtPorPro"
    Me.txtPorPro.Size = New System.Drawing.Size(34, 20)
    Me.txtPorPro.TabIndex = 69
    Me.txtPorPro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.ToolTip1.SetToolTip(Me.txtPorPro, "Porcentaje de comision por mesero al 1er lugar")
    '
    'Label23
    '
    Me.Label23.Location = New System.Drawing.Point(51, 259)
    Me.Label23.Name = "Label23"
    Me.Label23.Size = New System.Drawing.Size(117, 16)
    Me.Label23.TabIndex = 70
    Me.Label23.Text = "Porcentaje de propina"
    Me.ToolTip1.SetToolTip(Me.Label23, "Porcentaje de propina")
    '
    'Form1
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.ClientSize = New System.Drawing.Size(360, 465)
    Me.Controls.Add(Me.GroupBox5)
    Me.Controls.Add(Me.lblVer)
    Me.Controls.Add(Me.GroupBox4)
    Me.Controls.Add(Me.GroupBox3)
    Me.Controls.Add(Me.GroupBox2)
    Me.Controls.Add(Me.sbaPrincipal)
    Me.Controls.Add(Me.PictureBox2)
    Me.Controls.Add(Me.btnGrabar)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "Form1"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "VENTAS POS - Configurar"
    CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Licencia, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Nombre, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LicPc, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    Me.GroupBox3.ResumeLayout(False)
    Me.GroupBox3.PerformLayout()
    Me.GroupBox4.ResumeLayout(False)
    Me.GroupBox4.PerformLayout()
    CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox5.ResumeLayout(False)
    Me.GroupBox5.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

#End Region

End Class
