' Actualizar Venta (btnAct) of LanriVio's Form1 from just past the licence gate: the real form, not
' shown, in a new folder under /tmp (so the configuration is /t/Pos/CfgPos.txt), importing
' data/order.que and data/pos-b into BDAvt through the SQL Server stand-in. BDAVT_SERVER, when
' set, replaces "(local)" in the connection string (another port).
Public Class Form1Tests

  Const F As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
  Shared ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory
  Friend Shared ReadOnly Venta As String = File.ReadAllText(Path.Combine(Bin, "data", "order.que"))

  Shared Property Modv(ByVal n As String) As Object
    Get
      Return GetType(LanriVio.Form1).Assembly.GetType("LanriVio.Module1").GetField(n).GetValue(Nothing)
    End Get
    Set(ByVal v As Object)
      GetType(LanriVio.Form1).Assembly.GetType("LanriVio.Module1").GetField(n).SetValue(Nothing, v)
    End Set
  End Property

  ' Pos 05, loc 1, local server; exchange rate 18; sale types 95001 dining room, 95002 take away;
  ' comisionista PLUs 88xx for categories 20/21; waiter commissions for department 0010 at
  ' 0.10 / 0.05 of the amount (table 3 off), all day.
  Shared Function CfgPos() As String
    Return "0510" & Space(120) & "1234567890" & "18  " & "95001" & "95002" & Space(15) & "88" & "0010" & "0.10 " & "0.05 " & "0" &
      "0    " & "20" & "21" & "0" & "0000" & "2359" & "0" & "0" & "10.0 "
  End Function

  ' Imports the sales text as btnAct does (Nothing: no order.que), in a new folder that it returns.
  Shared Function Importar(ByVal venta As String) As String
    Dim d As String = Path.Combine("/tmp", "lanrivio-" & Guid.NewGuid().ToString("N"))
    Directory.CreateDirectory(d & "/c:/pos")
    ChDir(d)
    If venta IsNot Nothing Then File.WriteAllText(d & "/c:/pos/order.que", venta)
    File.Copy(Path.Combine(Bin, "data", "pos-b"), d & "/c:/pos/pos-b")
    File.Copy(Path.Combine(Bin, "SNC_Export.exe"), d & "/c:/pos/SNC_Export.exe")
    Directory.CreateDirectory("/t/Pos")
    File.WriteAllText("/t/Pos/CfgPos.txt", New LanriVio.EncDecMD5().EncryptPassword(CfgPos()))

    Dim frm As New LanriVio.Form1
    frm.GetType().GetField("strPF", F).SetValue(frm, d)
    frm.GetType().GetField("strDirUti", F).SetValue(frm, Modv("modPathDirUti") & "\")
    Dim uti As String = d & Modv("modPathDirUti").Replace("\", "/")
    Directory.CreateDirectory(uti)
    File.Copy(Path.Combine(Bin, "notepad.exe"), uti & "/notepad.exe")
    frm.GetType().GetMethod("Iniciar_Configuracion", F).Invoke(frm, Nothing)
    Dim srv As String = Environment.GetEnvironmentVariable("BDAVT_SERVER")
    If srv <> "" Then Modv("modstrcnnBDAvt") = Modv("modstrcnnBDAvt").Replace("(local)", srv)
    frm.GetType().GetMethod("Actualizar_Venta", F).Invoke(frm, Nothing)
    Return d
  End Function

  Shared Function Valor(ByVal sql As String) As Object
    Using c As New SqlConnection(Modv("modstrcnnBDAvt"))
      c.Open()
      Return New SqlCommand(sql, c).ExecuteScalar()
    End Using
  End Function

  <Fact> Sub ActualizarVentaImportsAccountsItemsVoidsAndCommissions()
    Dim d As String = Importar(Venta)
    Assert.Equal(3, CInt(Valor("SELECT COUNT(*) FROM AvtPlu WHERE AvtPlu_Plu = '10101'")))
    Assert.Equal(180D, CDec(Valor("SELECT SUM(AvtPlu_Imp) FROM AvtPlu WHERE AvtPlu_Plu = '10101'")))
    Assert.Equal(350D, CDec(Valor("SELECT SUM(AvtPlu_Imp) FROM AvtPlu WHERE AvtPlu_Plu < '9'")))
    Assert.Equal("TACOS AL PASTOR", Valor("SELECT AvtPlu_Nol FROM AvtPlu WHERE AvtPlu_Rcd = 'A0002'"))
    Assert.Equal(224D, CDec(Valor("SELECT SUM(AvtAn9_Imp) FROM AvtAn9 WHERE AvtAn9_Plu = '91101'")))
    Assert.Equal("10202", Valor("SELECT AvtVod_Plu FROM AvtVod"))
    Assert.Equal(25D, CDec(Valor("SELECT SUM(AvtVod_Imp) FROM AvtVod")))
    Assert.Equal(175D, CDec(Valor("SELECT AvtCta_Car FROM AvtCta WHERE AvtCta_Cta = '000101'")))
    Assert.Equal(30D, CDec(Valor("SELECT AvtCta_Car FROM AvtCta WHERE AvtCta_Cta = '000103'")))
    Assert.Equal(50D, CDec(Valor("SELECT AvtTrf_Imp FROM AvtTrf WHERE AvtTrf_Ct2 = '000101'")))
    Assert.Equal(50D, CDec(Valor("SELECT AvtSpl_Imp FROM AvtSpl")))
    Assert.Equal("20250314", Valor("SELECT AvtEys_Fsa FROM AvtEys WHERE AvtEys_Num = '0007'"))
    Assert.Equal("ANA GOMEZ", Valor("SELECT AvtEmp_Nol FROM AvtEmp WHERE AvtEmp_Cve = '0007'"))
    Assert.Equal(5D, CDec(Valor("SELECT AvtCms_Cms FROM AvtCms WHERE AvtCms_Pl1 = '88001' AND AvtCms_Pl2 = '20101'")))
    Assert.Equal(13D, CDec(Valor("SELECT SUM(AvtCmsMro_Cms) FROM AvtCmsMro WHERE AvtCmsMro_Pl2 = '0007'")))
    Assert.Equal(2.5D, CDec(Valor("SELECT SUM(AvtCmsMro_Cms) FROM AvtCmsMro WHERE AvtCmsMro_Pl2 = '0008'")))
    Assert.Equal("", File.ReadAllText(d & "/c:/pos/ErroresVenta.txt"))
    Directory.Delete(d, True)
  End Sub

  <Fact> Sub PluMissingFromCatalogueReachesErrorList()
    Dim d As String = Importar(Venta.Replace("10202", "10299"))
    Assert.Contains("Cuenta 000101:  El plu 10299 REFRESCO", File.ReadAllText(d & "/c:/pos/ErroresVenta.txt"))
    Directory.Delete(d, True)
  End Sub

  ' The sale starts with the comisionista line (here with an amount) and its item: AvtOr1's row 0
  ' earns both the comisionista's and the waiter's commission.
  <Fact> Sub CommissionsCountTheSalesFirstLine()
    Dim l As String() = Venta.Split(ChrW(10))
    Dim cms As String = l(4).Substring(0, 69) & "   10.00" & l(4).Substring(77)
    Dim d As String = Importar(String.Join(ChrW(10), {cms, l(5)}.Concat(l.Where(Function(x, i) i <> 4 And i <> 5))))
    Assert.Equal(5D, CDec(Valor("SELECT AvtCms_Cms FROM AvtCms WHERE AvtCms_Pl1 = '88001' AND AvtCms_Pl2 = '20101'")))
    Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM AvtCmsMro WHERE AvtCmsMro_Pl1 = '88001'")))
    Directory.Delete(d, True)
  End Sub

  ' A sale line whose date is not a date stops that import, and the next one still runs.
  <Fact> Sub ImportAfterBadDateRuns()
    Dim dir As String = Nothing
    Dialogos(Sub() Assert.ThrowsAny(Of Exception)(Sub() dir = Importar(Venta.Replace("000212101031425", "0002121010314X5"))))
    Dim d As String = Importar(Venta)
    Assert.Equal(5D, CDec(Valor("SELECT AvtCms_Cms FROM AvtCms WHERE AvtCms_Pl1 = '88001' AND AvtCms_Pl2 = '20101'")))
    Directory.Delete(d, True)
  End Sub

  ' No order.que: the copy error is the only message, and the import reads no sale.
  <Fact> Sub ActualizarVentaWithoutSalesFileShowsCopyErrorOnly()
    Dim dir As String = Nothing
    Assert.Equal({"Error"}, Dialogos(Sub() dir = Importar(Nothing)))
    Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM AvtPlu")))
    Directory.Delete(dir, True)
  End Sub

  ' A statement the server refuses (a line longer than AvtOr1_Lin) reaches Grabar_Or1's error box.
  <Fact> Sub FailingStatementReachesItsErrorMessage()
    Dim frm As New LanriVio.Form1
    Modv("modstrcnnBDAvt") = "Data Source=" & If(Environment.GetEnvironmentVariable("BDAVT_SERVER"), "(local)") & ";User ID=sa;Initial Catalog=BDAvt"
    Dim cnn As SqlConnection = frm.GetType().GetField("cnnBDAvt", F).GetValue(frm)
    cnn.ConnectionString = Modv("modstrcnnBDAvt")
    cnn.Open()
    frm.GetType().GetField("strRcd", F).SetValue(frm, "Z9999")
    frm.GetType().GetField("strLinea", F).SetValue(frm, StrDup(600, "X"))
    Dim titulos As String() = Dialogos(Sub() frm.GetType().GetMethod("Grabar_Or1", F).Invoke(frm, Nothing))
    cnn.Close()
    Assert.Equal({"Error"}, titulos)
    Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM AvtOr1 WHERE AvtOr1_Rcd = 'Z9999'")))
    ' A lookup whose reader never opened (the adjustment connection closed) shows its error too.
    frm.GetType().GetField("strPtr", F).SetValue(frm, "A0001")
    Assert.Equal({""}, Dialogos(Sub() frm.GetType().GetMethod("Leer_Ajuste", F).Invoke(frm, Nothing)))
  End Sub

End Class
