' The report buttons of 002's Form1 run from just past the licence gate on the sale that
' Form1Tests.Importar imports from data/order.que and data/pos-b, once for the class: the real form,
' not shown (Form1_Load is never raised), the configuration the import read (Form1Tests.CfgPos),
' the report printed (mExhImp "0") to a file through the Crystal stand-in, InputBox answered by a timer.
' The program's state is shared (Module1, BDAvt): the test classes run one after the other.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Every test reports on the single import made by the shared constructor, so each expected figure
''' follows from that one sale.
''' </summary>
Public Class ReportesTests

  Const F As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
  ''' <summary>
  ''' Imp is deleted before each print, so a missing file means the button printed nothing.
  ''' </summary>
  Shared ReadOnly Imp As String = Path.Combine(Path.GetTempPath(), "lanrivio-rep.txt")

  ' The day's sale: accounts 000101 (waiter and cashier 0007: items, a void, a comisionista line,
  ' cash, a tip, dining room), 000102 (0008, split item, transferred to 000101), 000103 (open),
  ' 000104 (pos 06, waiter and cashier 0008: an item ordered by 0007 with a discount, a courtesy,
  ' dollars, cash, a tip, take away) and cashier 0007's cash in and out.
  Shared Sub New()
    ' The import's working folder is thrown away at once; only the rows it left in BDAvt are
    ' needed by the reports.
    Directory.Delete(Form1Tests.Importar(Form1Tests.Venta), True)
  End Sub

  Shared Function Mbr(ByVal o As Object, ByVal n As String) As Object
    Dim p As PropertyInfo = o.GetType().GetProperty(n, F)
    If p IsNot Nothing Then Return p.GetValue(o)
    Return o.GetType().GetField(n, F).GetValue(o)
  End Function

  ' Printed to Imp; tips by cashier when filCaj is "1"; table 3.
  Shared Function NewForm(Optional ByVal filCaj As String = "0", Optional ByVal tab3 As String = "0") As Form1
    Form1Tests.Modv("modImpn") = Imp
    Form1Tests.Modv("mFilPorCaj") = filCaj
    Dim fo As New Form1
    GetType(Form1).GetField("strTab3", F).SetValue(fo, tab3)
    Return fo
  End Function

  ' Clicks the button (its Click handler) answering each InputBox in turn; the printed report.
  Shared Function Imprimir(ByVal fo As Form1, ByVal btn As String, ByVal ParamArray resp() As String) As String
    File.Delete(Imp)
    Dim q As New Queue(Of String)(resp), otros As New List(Of String)
    Dim t As New Timer With {.Interval = 100}
    AddHandler t.Tick, Sub()
                         ' A snapshot is taken because closing a form changes OpenForms during the
                         ' loop.
                         For Each d As Form In Application.OpenForms.Cast(Of Form).ToArray()
                           ' The viewer is left to the timer of the test that shows reports on
                           ' screen.
                           If d Is fo OrElse TypeOf d Is frmPos_ImpReportes Then Continue For
                           Dim txt = d.Controls.OfType(Of TextBox).FirstOrDefault()
                           If txt Is Nothing OrElse q.Count = 0 Then
                             otros.Add(d.Text)
                             d.Close()
                           Else
                             txt.Text = q.Dequeue()
                             d.AcceptButton.PerformClick()
                           End If
                         Next
                       End Sub
    t.Start()
    fo.GetType().GetMethod(btn & "_Click", F).Invoke(fo, {fo, EventArgs.Empty})
    t.Stop()
    ' Any unexpected window, or any answer left unused, fails the test.
    Assert.Empty(otros)
    Assert.Empty(q)
    Return If(File.Exists(Imp), File.ReadAllText(Imp), "")
  End Function

  ' The bound rows as printed (the first " | " line is the column names).
  Shared Sub Filas(ByVal s As String, ByVal ParamArray esperadas() As String)
    ' Only lines with " | " are kept. The first is the column header, and the remaining rows are
    ' compared in order, e.g. "1 | 8.000 | 255.00".
    Assert.Equal(esperadas, s.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).Where(Function(l) l.Contains(" | ")).Skip(1).ToArray())
  End Sub

  <Fact> Sub VentasPorPluYCategorias()
    Dim fo = NewForm()
    Dim s = Imprimir(fo, "btnSup")
    Assert.Contains("Titulo: VENTAS POR SUPERCATEGORIA", s)
    Assert.Contains("Terminal: t05  L1", s)
    Assert.Contains("Mensaje: Actualizado  a  las  ", s)
    Filas(s, "1 | 8.000 | 255.00", "2 | 2.000 | 95.00")
    Filas(Imprimir(fo, "btnCat"), "10 | 8.000 | 255.00", "20 | 2.000 | 95.00")
    ' Subcategories add up to categories: 180.00 + 75.00 = 255.00 for category 10.
    Filas(Imprimir(fo, "btnSub"), "101 | 5.000 | 180.00", "102 | 3.000 | 75.00", "201 | 2.000 | 95.00")
    ' Ordered by amount (180, 95, 75); the next button orders by units (5, 3, 2).
    Filas(Imprimir(fo, "btnAltMovImp"), "10101 | TACOS AL PASTOR | 5.000 | 180.00", "20101 | TEQUILA | 2.000 | 95.00", "10202 | REFRESCO | 3.000 | 75.00")
    Filas(Imprimir(fo, "btnAltMovUni"), "10101 | TACOS AL PASTOR | 5.000 | 180.00", "10202 | REFRESCO | 3.000 | 75.00", "20101 | TEQUILA | 2.000 | 95.00")
    s = Imprimir(fo, "btnPluPos", "6")
    Assert.Contains("Titulo: VENTA DE PLUS  -  POS 06", s)
    Filas(s, "10202 | REFRESCO | 2.000 | 50.00", "20101 | TEQUILA | 1.000 | 45.00")
    s = Imprimir(fo, "btnPluTar", "8")
    Assert.Contains("NumTarj: 0008", s)
    Assert.Contains("Nomtarj: LUIS DIAZ", s)
    Filas(s, "10101 | TACOS AL PASTOR | 1.000 | 50.00", "10202 | REFRESCO | 2.000 | 50.00")
    s = Imprimir(fo, "btnPluLoc", "1")
    Assert.Contains("Titulo: VENTA DE PLUS  -  LOC 1", s)
    Filas(s, "10101 | TACOS AL PASTOR | 5.000 | 180.00", "10202 | REFRESCO | 3.000 | 75.00", "20101 | TEQUILA | 2.000 | 95.00")
    Mbr(fo, "chkZro").Checked = True
    Filas(Imprimir(fo, "btnPlu"), "10101 | TACOS AL PASTOR | 5.000 | 180.00", "10202 | REFRESCO | 3.000 | 75.00", "20101 | TEQUILA | 2.000 | 95.00", "88001 | COMISION GUIA | 1.000 | 0.00")
  End Sub

  <Fact> Sub EnPantallaElVisorMuestraElReporte()
    Dim fo = NewForm()
    Dim txt As String = Nothing
    Dim t As New Timer With {.Interval = 100}
    AddHandler t.Tick, Sub()
                         For Each d As frmPos_ImpReportes In Application.OpenForms.OfType(Of frmPos_ImpReportes).ToArray()
                           txt = Mbr(d, "CrystalReportViewer1").Controls(0).Text
                           d.Close()
                         Next
                       End Sub
    ' With mExhImp "1" the report goes to the viewer, so Imp stays empty. Finally restores "0"
    ' because Module1 is shared with the tests that follow.
    Form1Tests.Modv("mExhImp") = "1"
    t.Start()
    Try
      Assert.Equal("", Imprimir(fo, "btnSup"))
    Finally
      t.Stop()
      Form1Tests.Modv("mExhImp") = "0"
    End Try
    Assert.Contains("Titulo: VENTAS POR SUPERCATEGORIA", txt)
    Filas(txt, "1 | 8.000 | 255.00", "2 | 2.000 | 95.00")
  End Sub

  <Fact> Sub VentasPorMesero()
    Dim fo = NewForm()
    Dim s = Imprimir(fo, "btnMroAbr")
    Assert.Contains("Titulo: VENTAS  POR  MESERO", s)
    ' The two buttons split the same 10 items and 350.00 differently: 205 + 145 by one, 250 + 100
    ' by the other.
    Filas(s, "0007 | ANA GOMEZ | 6.000 | 205.00", "0008 | LUIS DIAZ | 4.000 | 145.00")
    Filas(Imprimir(fo, "btnMroOrd"), "0007 | ANA GOMEZ | 7.000 | 250.00", "0008 | LUIS DIAZ | 3.000 | 100.00")
  End Sub

  <Fact> Sub VentasPorHora()
    Dim s = Imprimir(NewForm(), "btnVtasHora")
    Assert.Contains("Titulo: VENTAS  POR  HORA", s)
    ' The hours add up to the day's 350.00: 255.00 + 95.00.
    Filas(s, "12 | 7.000 | 255.00", "14 | 3.000 | 95.00")
  End Sub

  <Fact> Sub VentasPorTipo()
    Dim s = Imprimir(NewForm(), "btnVtasTipo")
    Assert.Contains("Titulo: VENTAS  POR  TIPO", s)
    Filas(s, "95001 | COMEDOR | 1 | 175.00", "95002 | LLEVAR | 1 | 95.00")
  End Sub

  <Fact> Sub AuditoriaDeCuentasYDeCajero()
    Dim fo = NewForm()
    Dim s = Imprimir(fo, "btnAudCtas")
    ' Cobrado is the sum of the two cashiers' totals: 200.00 + 85.00 = 285.00.
    Assert.Contains("Cobrado: 285.00", s)
    Dim cta() As String = {"000101 | 1205 | 05 | 0007 | 0007 | 175.00 | 24.14 | 200.00 | 25.00", "000102 | 1240 | 05 | 0008 | 0007 | 50.00 | 6.90 | 0.00 | 0.00",
      "000103 | 1205 | 05 | 0007 | 0007 | 30.00 | 0.00 | 0.00 | 0.00", "000104 | 1400 | 06 | 0008 | 0008 | 95.00 | 13.10 | 85.00 | 0.00"}
    Filas(s, cta)
    ' Cashier 0007: cash 175, tip 15, cash in 20 and out 5; cashier 0008: cash 49 and 36 in dollars
    ' (2 at 18), tip 9, courtesy 10.
    s = Imprimir(fo, "Button1", "7")
    For Each p As String In {"Titulo: AUDITORIA DE CAJERO 0007", "Cobrado: 200.00", "NumCaj: 0007", "NomCaj: ANA GOMEZ", "d91: 175.00", "d92: 0",
        "d93: 15.00", "d94: 0", "EfecNet: 190.00", "dlls: 0", "Pesos: 0", "Tc: 18", "EntEfe: 20.00", "SalEfe: 5.00"}
      Assert.Contains(p & vbCrLf, s)
    Next
    ' Each cashier's audit lists only the accounts in whose cashier column they appear: 0007 has
    ' the first three rows, 0008 the fourth.
    Filas(s, cta.Take(3).ToArray())
    s = Imprimir(fo, "Button1", "8")
    For Each p As String In {"Cobrado: 85.00", "NomCaj: LUIS DIAZ", "d91: 85.00", "d93: 9.00", "d94: 10.00", "EfecNet: 85.00", "dlls: 2.00",
        "Pesos: 36.00", "EntEfe: 0", "SalEfe: 0"}
      Assert.Contains(p & vbCrLf, s)
    Next
    Filas(s, cta(3))
  End Sub

  <Fact> Sub CancelacionesYCortesias()
    Dim fo = NewForm()
    Dim s = Imprimir(fo, "btnCanc")
    Assert.Contains("Titulo: CANCELACIONES", s)
    Filas(s, "000101 | 1212 | 10202 | REFRESCO | 1.000 | 25.00 | 0007 | 0007 | 0008 | 2")
    s = Imprimir(fo, "btnCort")
    Assert.Contains("Titulo: CORTESIAS  Y  DESCUENTOS", s)
    Filas(s, "000104 | 1405 | 20101 | TEQUILA | 0008 | 5.00", "000104 | 1450 | 94101 | CORTESIA | 0008 | 10.00")
  End Sub

  <Fact> Sub TransferenciasYDivididos()
    Dim fo = NewForm()
    Dim s = Imprimir(fo, "btnCtasTransf")
    Assert.Contains("Titulo: TRANSFERENCIA DE CUENTAS", s)
    Filas(s, "000102 | 000101 | 1240 | 0008 | 0008 | 50.00")
    s = Imprimir(fo, "btnPlusDivididos")
    Assert.Contains("Titulo: PLUS  DIVIDIDOS", s)
    Filas(s, "000102 | 1245 | 10101 | TACOS AL PASTOR | 1.000 | 50.00 | 0008 | 0008 | S")
  End Sub

  <Fact> Sub Propinas()
    ' With filCaj "1" each tips button first asks for a cashier, so btnPropTarj takes two answers,
    ' the cashier and then the card.
    Dim s = Imprimir(NewForm("1"), "btnProp", "7")
    Assert.Contains("Titulo: PROPINAS  POR  MESERO" & vbCrLf, s)
    Assert.Contains("Cajero: 0007", s)
    Filas(s, "0007 | ANA GOMEZ | 1 | 15.00")
    s = Imprimir(NewForm("1"), "btnPropTarj", "8", "8")
    Assert.Contains("Cajero: 0008", s)
    Filas(s, "000104 | 1450 | 93101 | PROPINA | 0008 | 9.00")
    Dim fo = NewForm()
    ' With filCaj "0" there is no prompt. The title changes, and MsgPor shows the percentage from
    ' the configuration's last field.
    s = Imprimir(fo, "btnProp")
    Assert.Contains("Titulo: CORTE POR MESERO", s)
    Assert.Contains("MsgPor: 10.0%", s)
    Filas(s, "0007 | ANA GOMEZ | 1 | 15.00", "0008 | LUIS DIAZ | 1 | 9.00")
    s = Imprimir(fo, "btnPropTarj", "7")
    Assert.Contains("NumMro: 0007", s)
    Assert.Contains("NomMro: ANA GOMEZ", s)
    Filas(s, "000101 | 1330 | 93101 | PROPINA | 0007 | 15.00")
  End Sub

  <Fact> Sub Comisiones()
    Dim fo = NewForm()
    Dim s = Imprimir(fo, "btnCms")
    Assert.Contains("Titulo: COMISIONES" & vbCrLf, s)
    Filas(s, "88001 | COMISION GUIA | 1.000 | 0.00 | 5.00")
    s = Imprimir(fo, "btnVtaCms", "88001")
    Assert.Contains("NomMro: COMISION GUIA", s)
    Filas(s, "000101 | 1215 | 20101 | TEQUILA | 1.000 | 0.00 | 5.00 | COMISION GUIA")
    ' Both table-3 settings must give the same figures for this sale.
    For Each tab3 As String In {"0", "1"}
      fo = NewForm(, tab3)
      Filas(Imprimir(fo, "btnCmsMro"), "0007 | ANA GOMEZ | 6.000 | 205.00 | 13.00", "0008 | LUIS DIAZ | 4.000 | 145.00 | 2.50")
      s = Imprimir(fo, "btnCmsMroDet", "8")
      Assert.Contains("Titulo: COMISIONES MESERO 0008", s)
      Filas(s, "000102 | 1245 | 10101 | TACOS AL PASTOR | 1.000 | 50.00 | 2.50 | LUIS DIAZ", "000104 | 1405 | 20101 | TEQUILA | 1.000 | 45.00 | 0.00 | LUIS DIAZ",
        "000104 | 1410 | 10202 | REFRESCO | 2.000 | 50.00 | 0.00 | LUIS DIAZ")
    Next
  End Sub

  <Fact> Sub RespuestaVaciaNoImprime()
    ' An empty answer prints nothing. The queue still has to be used up, with no other window
    ' opening.
    Assert.Equal("", Imprimir(NewForm(), "btnPluPos", ""))
    Assert.Equal("", Imprimir(NewForm("1"), "btnPropTarj", "8", ""))
  End Sub

End Class
