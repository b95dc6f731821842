' Declares the application's main window as a partial subclass of Form. The constructor builds the
' base form first and then calls InitializeComponent. The fields hold the window's controls:
' buttons, data grids with table styles, a status bar with four panels, a progress bar, a date
' picker, a numeric up-down, a check box, labels and group boxes. Each control is declared
' WithEvents, so methods of this class can attach to its events through Handles clauses.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Visual Basic requires MyBase.New to be the first statement of a constructor.
    ''' InitializeComponent then runs against a fully constructed Form.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents btnSup As System.Windows.Forms.Button
    Friend WithEvents btnCat As System.Windows.Forms.Button
    Friend WithEvents btnSub As System.Windows.Forms.Button
    Friend WithEvents btnPlu As System.Windows.Forms.Button
    Friend WithEvents btnPluPos As System.Windows.Forms.Button
    Friend WithEvents btnAltMovImp As System.Windows.Forms.Button
    Friend WithEvents btnAltMovUni As System.Windows.Forms.Button

    Friend WithEvents btnPluTar As System.Windows.Forms.Button
    Friend WithEvents btnPluLoc As System.Windows.Forms.Button
    ''' <summary>
    ''' One ToolTip serves many controls; each control's hint text is set on the ToolTip itself,
    ''' through SetToolTip.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' A StatusBar shows the StatusBarPanel fields below only when ShowPanels is true and the
    ''' panels are in its Panels collection.
    ''' </summary>
    Friend WithEvents sbaPrincipal As System.Windows.Forms.StatusBar
    Friend WithEvents Licencia As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Nombre As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Servidor As System.Windows.Forms.StatusBarPanel
    Friend WithEvents LicPc As System.Windows.Forms.StatusBarPanel
    Friend WithEvents btnVtasHora As System.Windows.Forms.Button
    Friend WithEvents btnAudCtas As System.Windows.Forms.Button
    Friend WithEvents btnVtasTipo As System.Windows.Forms.Button
    Friend WithEvents btnCanc As System.Windows.Forms.Button
    Friend WithEvents btnCort As System.Windows.Forms.Button
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal and is kept between Minimum and Maximum.
    ''' </summary>
    Friend WithEvents nudOrd As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblVer As System.Windows.Forms.Label
    Friend WithEvents btnAct As System.Windows.Forms.Button
    Friend WithEvents PBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents grdCta As System.Windows.Forms.DataGrid
    Friend WithEvents btnMroAbr As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPos As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblLoc As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnCtasTransf As System.Windows.Forms.Button
    Friend WithEvents btnPlusDivididos As System.Windows.Forms.Button
    Friend WithEvents btnProp As System.Windows.Forms.Button
    Friend WithEvents lblHorVta As System.Windows.Forms.Label
    Friend WithEvents btnPropTarj As System.Windows.Forms.Button
    Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
    ''' <summary>
    ''' A DataGridTableStyle takes effect on a DataGrid only when its MappingName matches the name
    ''' of the bound table.
    ''' </summary>
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents btnMroOrd As System.Windows.Forms.Button
    Friend WithEvents btnVtaCms As System.Windows.Forms.Button
    Friend WithEvents btnCms As System.Windows.Forms.Button
    Friend WithEvents btnCmsMroDet As System.Windows.Forms.Button
    Friend WithEvents btnCmsMro As System.Windows.Forms.Button
    Friend WithEvents grdCdx2 As System.Windows.Forms.DataGrid
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents chkZro As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' DateTimePicker.Value is a DateTime that includes a time of day, not only the date shown.
    ''' </summary>
    Friend WithEvents dtpFec As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblFecVta As System.Windows.Forms.Label

#End Region


End Class
