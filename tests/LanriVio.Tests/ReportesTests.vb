' The report buttons of 002's Form1 run from just past the licence gate: the real form, not
' shown (Form1_Load is never raised), the configuration set as Leer_CfgPos leaves it, the report
' printed (mExhImp "0") to a file through the Crystal stand-in, InputBox answered by a timer.
' BDAvt is reached through the SQL Server stand-in at $BDAVT_SERVER, else (local).
' The program's state is shared (Module1, BDAvt): the test classes run one after the other.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class ReportesTests

  Const F As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
  Shared ReadOnly Imp As String = Path.Combine(Path.GetTempPath(), "lanrivio-rep.txt")
  Shared ReadOnly Cnn As String = "Data Source=" & If(Environment.GetEnvironmentVariable("BDAVT_SERVER"), "(local)") & ";User ID=sa;Password=x;Initial Catalog=BDAvt"

  ' The day's sale: two accounts (000001 cashier 0009, 000002 cashier 0008), their items,
  ' payments (91 cash, 92 card, 93 tip, 94 courtesy, 95 sale types), a discount, a void, a transfer,
  ' a split and commissions.
  Shared Sub New()
    Using c As New SqlClient.SqlConnection(Cnn)
      c.Open()
      For Each t As String In {"AvtEmp", "AvtPlu", "AvtCta", "AvtAn9", "AvtVod", "AvtTrf", "AvtSpl", "AvtCms", "AvtCmsMro"}
        Call New SqlClient.SqlCommand("DELETE FROM " & t, c).ExecuteNonQuery()
      Next
      Call New SqlClient.SqlCommand("
INSERT INTO AvtEmp VALUES ('0001','ANA LOPEZ','ANA','0'), ('0002','BETO RUIZ','BETO','0'), ('0009','CAJERA UNO','CAJ','0');
INSERT INTO AvtPlu VALUES
 ('11001','1305','20240105','05','000001','1','2','','TACO',2,100,0,'0001','0001','1','',0,'A0001','A0000','TACO PASTOR',''),
 ('11002','1310','20240105','05','000001','1','1','','TACO',1,50,5,'0001','0002','1','',0,'A0002','A0000','TACO SUADERO',''),
 ('21001','1405','20240105','06','000002','1','3','','REFRESCO',3,90,0,'0002','0002','2','',0,'A0004','A0003','REFRESCO',''),
 ('21002','1410','20240105','06','000002','1','1','','AGUA',1,0,0,'0002','0002','2','',0,'A0005','A0003','AGUA',''),
 ('91101','1320','20240105','05','000001','1','1','','EFECTIVO',1,150,0,'0001','0009','1','',0,'A0010','A0000','EFECTIVO',''),
 ('97101','0900','20240105','05','000009','1','1','','ENTRADA',1,-20,0,'0009','0009','1','',0,'A0040','A0039','ENTRADA',''),
 ('97301','2200','20240105','05','000010','1','1','','SALIDA',1,-5,0,'0009','0009','1','',0,'A0042','A0041','SALIDA','');
INSERT INTO AvtCta VALUES
 ('1300','20240105','05','000001','1',2,'MESA 1','0001','','',150,0,200,50,'','','0009','','1','','A0000','','','',1),
 ('1400','20240105','06','000002','1',1,'MESA 2','0002','','',90,0,90,0,'','','0008','','2','','A0003','','','',1);
INSERT INTO AvtAn9 VALUES
 ('000001','1320','91101','EFECTIVO',150,'0001','0009','A0000','A0010','1',''),
 ('000001','1320','91102','DOLARES',36,'0001','0009','A0000','A0011','1',''),
 ('000001','1321','93001','PROPINA',14,'0001','0009','A0000','A0012','1',''),
 ('000001','1322','95001','COMEDOR',150,'0001','0009','A0000','A0016','1',''),
 ('000002','1420','92001','TARJETA',90,'0002','0008','A0003','A0013','2',''),
 ('000002','1421','93001','PROPINA',9,'0002','0008','A0003','A0014','2',''),
 ('000002','1422','94001','CORTESIA',10,'0002','0008','A0003','A0015','2',''),
 ('000002','1423','95002','LLEVAR',90,'0002','0008','A0003','A0017','2','');
INSERT INTO AvtVod VALUES ('11001','1306','20240105','05','000001','1','1','V','TACO',1,50,0,'0001','0001','1','0003',0,'A0020','A0000','TACO PASTOR','','2');
INSERT INTO AvtTrf VALUES ('1240','20240105','05','000003','1',1,'MESA 3','0002','0002','',40,0,0,0,'','','0008','','1','','A0050','','A','000002',40);
INSERT INTO AvtSpl VALUES ('11002','1310','20240105','05','000001','1','1','','TACO',0.5,25,0,'0001','0002','1','',0,'A0030','A0000','TACO SUADERO','','2');
INSERT INTO AvtCms VALUES ('88001','JUAN','JUAN VENDEDOR','21001','REFRESCO','REFRESCO',3,90,5,'000002','06','20240105','1405','1');
INSERT INTO AvtCmsMro VALUES ('11001','TACO','TACO PASTOR','0001','ANA','ANA LOPEZ',2,100,4,'000001','05','20240105','1305','1',0,'A0000');", c).ExecuteNonQuery()
    End Using
  End Sub

  Shared Function Mbr(ByVal o As Object, ByVal n As String) As Object
    Dim p As PropertyInfo = o.GetType().GetProperty(n, F)
    If p IsNot Nothing Then Return p.GetValue(o)
    Return o.GetType().GetField(n, F).GetValue(o)
  End Function

  Shared WriteOnly Property Modv(ByVal n As String) As Object
    Set(ByVal v As Object)
      GetType(Form1).Assembly.GetType("LanriVio.Module1").GetField(n).SetValue(Nothing, v)
    End Set
  End Property

  ' What the start leaves past the gate (configuration, connection string), report printed.
  Shared Function NewForm(Optional ByVal filCaj As String = "0", Optional ByVal tab3 As String = "0") As Form1
    For Each kv As String() In {({"modstrcnnBDAvt", Cnn}), ({"mExhImp", "0"}), ({"modImpn", Imp}), ({"mMsg", "Actualizado a las 10:00"}),
        ({"modPos", "05"}), ({"modLoc", "1"}), ({"modTar", "18"}), ({"mPorPro", "15"}), ({"mPluCom", "95001"}), ({"mPluLle", "95002"}),
        ({"mPluDom", "     "}), ({"mPluAut", "     "}), ({"mPluCua", "     "}), ({"mFilPorCaj", filCaj})}
      Modv(kv(0)) = kv(1)
    Next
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
                         For Each d As Form In Application.OpenForms.Cast(Of Form).ToArray()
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
    Assert.Empty(otros)
    Assert.Empty(q)
    Return If(File.Exists(Imp), File.ReadAllText(Imp), "")
  End Function

  ' The bound rows as printed (the first " | " line is the column names).
  Shared Sub Filas(ByVal s As String, ByVal ParamArray esperadas() As String)
    Assert.Equal(esperadas, s.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).Where(Function(l) l.Contains(" | ")).Skip(1).ToArray())
  End Sub

  <Fact> Sub VentasPorPluYCategorias()
    Dim fo = NewForm()
    Dim s = Imprimir(fo, "btnSup")
    Assert.Contains("Titulo: VENTAS POR SUPERCATEGORIA", s)
    Assert.Contains("Terminal: t05  L1", s)
    Assert.Contains("Mensaje: Actualizado a las 10:00", s)
    Filas(s, "1 | 3.000 | 150.00", "2 | 3.000 | 90.00")
    Filas(Imprimir(fo, "btnCat"), "11 | 3.000 | 150.00", "21 | 3.000 | 90.00")
    Filas(Imprimir(fo, "btnSub"), "110 | 3.000 | 150.00", "210 | 3.000 | 90.00")
    Filas(Imprimir(fo, "btnAltMovImp"), "11001 | TACO PASTOR | 2.000 | 100.00", "21001 | REFRESCO | 3.000 | 90.00", "11002 | TACO SUADERO | 1.000 | 50.00")
    Filas(Imprimir(fo, "btnAltMovUni"), "21001 | REFRESCO | 3.000 | 90.00", "11001 | TACO PASTOR | 2.000 | 100.00", "11002 | TACO SUADERO | 1.000 | 50.00")
    s = Imprimir(fo, "btnPluPos", "5")
    Assert.Contains("Titulo: VENTA DE PLUS  -  POS 05", s)
    Filas(s, "11001 | TACO PASTOR | 2.000 | 100.00", "11002 | TACO SUADERO | 1.000 | 50.00")
    s = Imprimir(fo, "btnPluTar", "2")
    Assert.Contains("NumTarj: 0002", s)
    Assert.Contains("Nomtarj: BETO RUIZ", s)
    Filas(s, "11002 | TACO SUADERO | 1.000 | 50.00", "21001 | REFRESCO | 3.000 | 90.00")
    s = Imprimir(fo, "btnPluLoc", "2")
    Assert.Contains("Titulo: VENTA DE PLUS  -  LOC 2", s)
    Filas(s, "21001 | REFRESCO | 3.000 | 90.00")
    Mbr(fo, "chkZro").Checked = True
    Filas(Imprimir(fo, "btnPlu"), "11001 | TACO PASTOR | 2.000 | 100.00", "11002 | TACO SUADERO | 1.000 | 50.00", "21001 | REFRESCO | 3.000 | 90.00", "21002 | AGUA | 1.000 | 0.00")
  End Sub

  <Fact> Sub VentasPorMesero()
    Dim fo = NewForm()
    Dim s = Imprimir(fo, "btnMroAbr")
    Assert.Contains("Titulo: VENTAS  POR  MESERO", s)
    Filas(s, "0001 | ANA LOPEZ | 3.000 | 150.00", "0002 | BETO RUIZ | 3.000 | 90.00")
    Filas(Imprimir(fo, "btnMroOrd"), "0001 | ANA LOPEZ | 2.000 | 100.00", "0002 | BETO RUIZ | 4.000 | 140.00")
  End Sub

  <Fact> Sub VentasPorHora()
    Dim s = Imprimir(NewForm(), "btnVtasHora")
    Assert.Contains("Titulo: VENTAS  POR  HORA", s)
    Filas(s, "13 | 3.000 | 150.00", "14 | 3.000 | 90.00")
  End Sub

  <Fact> Sub VentasPorTipo()
    Dim s = Imprimir(NewForm(), "btnVtasTipo")
    Assert.Contains("Titulo: VENTAS  POR  TIPO", s)
    Filas(s, "95001 | COMEDOR | 1 | 150.00", "95002 | LLEVAR | 1 | 90.00")
  End Sub

  <Fact> Sub AuditoriaDeCuentasYDeCajero()
    Dim fo = NewForm()
    Dim s = Imprimir(fo, "btnAudCtas")
    Assert.Contains("Cobrado: 290.00", s)
    Filas(s, "000001 | 1300 | 05 | 0001 | 0009 | 150.00 | 0.00 | 200.00 | 50.00", "000002 | 1400 | 06 | 0002 | 0008 | 90.00 | 0.00 | 90.00 | 0.00")
    s = Imprimir(fo, "Button1", "9")
    For Each p As String In {"Titulo: AUDITORIA DE CAJERO 0009", "Cobrado: 200.00", "NumCaj: 0009", "NomCaj: CAJERA UNO", "d91: 186.00", "d92: 0",
        "d93: 14.00", "d94: 0", "EfecNet: 201.00", "dlls: 2.00", "Pesos: 36.00", "Tc: 18", "EntEfe: 20.00", "SalEfe: 5.00"}
      Assert.Contains(p & vbCrLf, s)
    Next
    Filas(s, "000001 | 1300 | 05 | 0001 | 0009 | 150.00 | 0.00 | 200.00 | 50.00")
  End Sub

  <Fact> Sub CancelacionesYCortesias()
    Dim fo = NewForm()
    Dim s = Imprimir(fo, "btnCanc")
    Assert.Contains("Titulo: CANCELACIONES", s)
    Filas(s, "000001 | 1306 | 11001 | TACO PASTOR | 1.000 | 50.00 | 0001 | 0001 | 0003 | 2")
    s = Imprimir(fo, "btnCort")
    Assert.Contains("Titulo: CORTESIAS  Y  DESCUENTOS", s)
    Filas(s, "000001 | 1310 | 11002 | TACO | 0001 | 5.00", "000002 | 1422 | 94001 | CORTESIA | 0002 | 10.00")
  End Sub

  <Fact> Sub TransferenciasYDivididos()
    Dim fo = NewForm()
    Dim s = Imprimir(fo, "btnCtasTransf")
    Assert.Contains("Titulo: TRANSFERENCIA DE CUENTAS", s)
    Filas(s, "000003 | 000002 | 1240 | 0002 | 0002 | 40.00")
    s = Imprimir(fo, "btnPlusDivididos")
    Assert.Contains("Titulo: PLUS  DIVIDIDOS", s)
    Filas(s, "000001 | 1310 | 11002 | TACO SUADERO | 0.500 | 25.00 | 0001 | 0002 | 2")
  End Sub

  <Fact> Sub Propinas()
    Dim s = Imprimir(NewForm("1"), "btnProp", "9")
    Assert.Contains("Titulo: PROPINAS  POR  MESERO" & vbCrLf, s)
    Assert.Contains("Cajero: 0009", s)
    Filas(s, "0001 | ANA LOPEZ | 1 | 14.00")
    s = Imprimir(NewForm("1"), "btnPropTarj", "8", "2")
    Assert.Contains("Cajero: 0008", s)
    Filas(s, "000002 | 1421 | 93001 | PROPINA | 0002 | 9.00")
    Dim fo = NewForm()
    s = Imprimir(fo, "btnProp")
    Assert.Contains("Titulo: CORTE POR MESERO", s)
    Assert.Contains("MsgPor: 15%", s)
    Filas(s, "0001 | ANA LOPEZ | 1 | 14.00", "0002 | BETO RUIZ | 1 | 9.00")
    s = Imprimir(fo, "btnPropTarj", "2")
    Assert.Contains("NumMro: 0002", s)
    Assert.Contains("NomMro: BETO RUIZ", s)
    Filas(s, "000002 | 1421 | 93001 | PROPINA | 0002 | 9.00")
  End Sub

  <Fact> Sub Comisiones()
    Dim fo = NewForm()
    Dim s = Imprimir(fo, "btnCms")
    Assert.Contains("Titulo: COMISIONES" & vbCrLf, s)
    Filas(s, "88001 | JUAN VENDEDOR | 3.000 | 90.00 | 5.00")
    s = Imprimir(fo, "btnVtaCms", "88001")
    Assert.Contains("NomMro: JUAN VENDEDOR", s)
    Filas(s, "000002 | 1405 | 21001 | REFRESCO | 3.000 | 90.00 | 5.00 | JUAN VENDEDOR")
    For Each tab3 As String In {"0", "1"}
      fo = NewForm(, tab3)
      Filas(Imprimir(fo, "btnCmsMro"), "0001 | ANA LOPEZ | 2.000 | 100.00 | 4.00")
      s = Imprimir(fo, "btnCmsMroDet", "1")
      Assert.Contains("Titulo: COMISIONES MESERO 0001", s)
      Filas(s, "000001 | 1305 | 11001 | TACO PASTOR | 2.000 | 100.00 | 4.00 | ANA LOPEZ")
    Next
  End Sub

  <Fact> Sub RespuestaVaciaNoImprime()
    Assert.Equal("", Imprimir(NewForm(), "btnPluPos", ""))
    Assert.Equal("", Imprimir(NewForm("1"), "btnPropTarj", "8", ""))
  End Sub

End Class
