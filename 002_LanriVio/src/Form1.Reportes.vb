Imports System.Data.SqlClient

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ' Columns of the accounts audit (cases 14 and 25).
    Const strSqlCta As String = "SELECT AvtCta_Cta AS aCta, AvtCta_Hor AS aHor, AvtCta_Pos AS aPos, AvtCta_Mea AS aMro, AvtCta_Caj AS aCaj, " & _
        "AvtCta_Car AS aCar, AvtCta_Iva AS aIva, AvtCta_Cob AS aCob, AvtCta_Cam AS aCam FROM AvtCta"

#Region "Reportes"
    ''' <summary>
    ''' Brings the sale up to date, then reads the report's rows; objPar are @p0, @p1, ...
    ''' </summary>
    Private Function Consultar(ByVal strSql As String, ByVal ParamArray objPar() As Object) As DataTable
        ' The table exists before the query runs, so a failed query still returns an empty table
        ' named tabRep. Callers pass it straight on to Mostrar or Sumar.
        Dim datTab As New DataTable("tabRep")
        ' The sale is brought up to date before every report, so each button shows the data as of
        ' the click.
        Verificar_ActualizarVentas()
        Try
            Dim dapRep As New SqlDataAdapter(strSql, modstrcnnBDAvt)
            ' Parameters are named by position: the first extra argument is @p0, the second @p1,
            ' and so on. An argument that the SQL text does not mention is sent but not used.
            For intP As Integer = 0 To objPar.Length - 1
                dapRep.SelectCommand.Parameters.AddWithValue("@p" & intP, objPar(intP))
            Next
            ' Fill opens and closes the connection itself.
            dapRep.Fill(datTab)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return datTab
    End Function

    Private Sub Mostrar(ByVal intRep As Integer, ByVal datTab As DataTable)
        ' The report form reads the data view, the picker's day and the report number from these
        ' shared fields, so all three are set before the modal dialog opens. Using disposes the
        ' form once it closes.
        modDataView.Table = datTab
        mdatVta = dtpFec.Value.Date
        modRep = intRep
        Using frmRep As New frmPos_ImpReportes
            frmRep.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Asks for a number; an answer shorter than intLon gets leading zeros ("5" gives "05").
    ''' </summary>
    Private Function Pedir(ByVal strTit As String, ByVal intLon As Integer) As String
        ' Cancel or a blank answer gives an empty string, which every caller treats as giving up.
        Pedir = InputBox(strTit, Me.Text).Trim
        ' PadLeft only lengthens, so "12345" asked with length 4 stays "12345". Letters are padded
        ' the same way as digits.
        If Pedir <> "" Then Pedir = Pedir.PadLeft(intLon, "0"c)
    End Function

    ''' <summary>
    ''' Sales lines (9xxxx are payments, not sales) grouped by strGrp; chkZro off leaves out zero amounts.
    ''' </summary>
    Private Function Sql_Vtas(ByVal strSel As String, ByVal strGrp As String, Optional ByVal strFil As String = "", Optional ByVal strOrd As String = "1") As String
        ' For btnSup this gives SELECT LEFT(AvtPlu_Plu,1) AS aSup with the two sums, grouped by
        ' LEFT(AvtPlu_Plu,1) and ordered by 1. strFil follows the fixed WHERE, so it must start
        ' with " AND". strOrd may name an alias such as "aImp DESC".
        Return "SELECT " & strSel & ", SUM(AvtPlu_Can) AS aCan, SUM(AvtPlu_Imp) AS aImp FROM AvtPlu WHERE LEFT(AvtPlu_Plu,1) <> '9'" & _
            IIf(chkZro.Checked, "", " AND AvtPlu_Imp <> 0") & strFil & " GROUP BY " & strGrp & " ORDER BY " & strOrd
    End Function

    Private Function Sql_Plu(Optional ByVal strFil As String = "", Optional ByVal strOrd As String = "1") As String
        Return Sql_Vtas("AvtPlu_Plu AS aPlu, AvtPlu_Nol AS aNol", "AvtPlu_Plu, AvtPlu_Nol", strFil, strOrd)
    End Function

    ''' <summary>
    ''' Waiter strCol with the name from AvtEmp.
    ''' </summary>
    Private Function Sql_Mro(ByVal strCol As String) As String
        ' This is a correlated subquery. MAX returns a single name even if AvtEmp repeats a key,
        ' and gives NULL when the key is absent.
        Return strCol & " AS aMro, (SELECT MAX(AvtEmp_Nol) FROM AvtEmp WHERE AvtEmp_Cve = " & strCol & ") AS aNom"
    End Function

    ''' <summary>
    ''' Lines of AvtVod, AvtSpl (same columns) plus strExt (# stands for the table).
    ''' </summary>
    Private Function Sql_Lin(ByVal strTab As String, ByVal strExt As String) As String
        ' Every # is replaced, including those inside strExt, which is why callers write #_Ger.
        ' The table must have all eight base columns.
        Return Replace("SELECT #_Cta AS aCta, #_Hor AS aHor, #_Plu AS aPlu, #_Nol AS aNol, #_Can AS aCan, #_Imp AS aImp, " & _
            "#_Mea AS aMea, #_Meo AS aMeo" & strExt & " FROM # ORDER BY 1, 2", "#", strTab)
    End Function

    ''' <summary>
    ''' Payment lines (AvtAn9) that meet strFil, and the rows of strUni.
    ''' </summary>
    Private Function Sql_An9(ByVal strFil As String, Optional ByVal strUni As String = "") As String
        ' strUni goes between the filter and ORDER BY. A UNION ALL passed in it must select six
        ' columns in this order, and the ordering then covers the combined rows.
        Return "SELECT AvtAn9_Cta AS aCta, AvtAn9_Hor AS aHor, AvtAn9_Plu AS aPlu, AvtAn9_Noc AS aNoc, AvtAn9_Mea AS aMro, " & _
            "AvtAn9_Imp AS aImp FROM AvtAn9 WHERE " & strFil & strUni & " ORDER BY 1, 2"
    End Function

    ''' <summary>
    ''' Tips are the 93xxx payment lines; with mFilPorCaj "1" only those of cashier @p0's accounts.
    ''' </summary>
    Private Function Fil_Pro() As String
        ' @p0 appears only when mFilPorCaj is "1". The cashier's accounts are matched by comparing
        ' AvtAn9_Ptr with AvtCta_Reg.
        Return "LEFT(AvtAn9_Plu,2) = '93'" & IIf(mFilPorCaj = "1", " AND AvtAn9_Ptr IN (SELECT AvtCta_Reg FROM AvtCta WHERE AvtCta_Caj = @p0)", "")
    End Function

    ''' <summary>
    ''' Asks the cashier when tips are filtered by cashier; False when the answer is empty.
    ''' </summary>
    Private Function Pedir_Caj() As Boolean
        ' mCaj is cleared first, so an earlier cashier never carries into an unfiltered report.
        mCaj = ""
        If mFilPorCaj = "1" Then mCaj = Pedir("Número de cajero", 4)
        ' Returns True when no filter applies, or when a cashier number was given.
        Return mFilPorCaj <> "1" Or mCaj <> ""
    End Function

    ''' <summary>
    ''' Commissions of strTab (AvtCms, AvtCmsMro) by person strN ("1" seller, "2" waiter).
    ''' </summary>
    Private Function Sql_Cms(ByVal strTab As String, ByVal strN As String) As String
        ' For Sql_Cms("AvtCms", "1") the columns are AvtCms_Pl1 and AvtCms_Nl1, grouped by
        ' AvtCms_Pl1. strN chooses whose key the sums are grouped by.
        Return Replace("SELECT #_Pl" & strN & " AS aCve, MAX(#_Nl" & strN & ") AS aNom, SUM(#_Can) AS aCan, SUM(#_Imp) AS aImp, " & _
            "SUM(#_Cms) AS aCms FROM # GROUP BY #_Pl" & strN & " ORDER BY 1", "#", strTab)
    End Function

    ''' <summary>
    ''' One person's commission lines (person @p0 in column strN, the other side in strO).
    ''' </summary>
    Private Sub Detalle_Cms(ByVal intRep As Integer, ByVal strTab As String, ByVal strN As String, ByVal strO As String, ByVal strTit As String)
        ' A seller number is padded to five digits and a waiter number to four.
        mNumCms = Pedir(strTit, IIf(strN = "1", 5, 4))
        If mNumCms = "" Then Exit Sub
        ' The person is matched on the strN column @p0, and the other side is shown as aPlu and
        ' aNol from the strO columns.
        Dim datTab As DataTable = Consultar(Replace("SELECT #_Cta AS aCta, #_Hor AS aHor, #_Pl" & strO & " AS aPlu, #_Nl" & strO & " AS aNol, " & _
            "#_Can AS aCan, #_Imp AS aImp, #_Cms AS aCms, #_Nl" & strN & " AS aNom FROM # WHERE #_Pl" & strN & " = @p0 ORDER BY 1, 2", "#", strTab), mNumCms)
        mNomCms = ""
        ' The name is taken from the first row. With no rows it stays empty.
        If datTab.Rows.Count > 0 Then mNomCms = datTab.Rows(0)("aNom").ToString
        Mostrar(intRep, datTab)
    End Sub

    Private Function Sumar(ByVal datTab As DataTable, ByVal strCol As String) As Decimal
        Dim objSum As Object = datTab.Compute("SUM(" & strCol & ")", "")
        ' SUM over no rows gives DBNull, which is returned as 0.
        Return IIf(IsDBNull(objSum), 0, objSum)
    End Function
#End Region

    Private Sub btnSup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSup.Click
        ' Sections, categories and subcategories below are the first one, two and three digits of
        ' the PLU.
        Mostrar(1, Consultar(Sql_Vtas("LEFT(AvtPlu_Plu,1) AS aSup", "LEFT(AvtPlu_Plu,1)")))
    End Sub

    Private Sub btnCat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCat.Click
        Mostrar(2, Consultar(Sql_Vtas("LEFT(AvtPlu_Plu,2) AS aCat", "LEFT(AvtPlu_Plu,2)")))
    End Sub

    Private Sub btnSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSub.Click
        Mostrar(3, Consultar(Sql_Vtas("LEFT(AvtPlu_Plu,3) AS aSub", "LEFT(AvtPlu_Plu,3)")))
    End Sub

    Private Sub btnPlu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlu.Click
        Mostrar(4, Consultar(Sql_Plu()))
    End Sub

    Private Sub btnMroAbr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMroAbr.Click
        ' Grouped by the waiter in AvtPlu_Mea here, and by AvtPlu_Meo in the next button.
        Mostrar(5, Consultar(Sql_Vtas(Sql_Mro("AvtPlu_Mea"), "AvtPlu_Mea")))
    End Sub

    Private Sub btnMroOrd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMroOrd.Click
        Mostrar(6, Consultar(Sql_Vtas(Sql_Mro("AvtPlu_Meo"), "AvtPlu_Meo")))
    End Sub

    Private Sub btnVtasHora_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVtasHora.Click
        ' The hour is the first two characters of the time.
        Mostrar(7, Consultar(Sql_Vtas("LEFT(AvtPlu_Hor,2) AS aHor", "LEFT(AvtPlu_Hor,2)")))
    End Sub

    Private Sub btnAltMovImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAltMovImp.Click
        ' The same PLU totals, ordered highest first by amount here and by units in the next
        ' button.
        Mostrar(8, Consultar(Sql_Plu("", "aImp DESC")))
    End Sub

    Private Sub btnAltMovUni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAltMovUni.Click
        Mostrar(9, Consultar(Sql_Plu("", "aCan DESC")))
    End Sub

    Private Sub btnPluPos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPluPos.Click
        modPosx = Pedir("Terminal Pos", 2)
        ' The terminal is compared as a two-character code, so "5" is looked up as "05".
        If modPosx <> "" Then Mostrar(10, Consultar(Sql_Plu(" AND AvtPlu_Pos = @p0"), modPosx))
    End Sub

    Private Sub btnPluTar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPluTar.Click
        mNumTar = Pedir("Número de tarjeta", 4)
        If mNumTar = "" Then Exit Sub
        Dim datTab As DataTable = Consultar(Sql_Plu(" AND AvtPlu_Meo = @p0"), mNumTar)
        Leer_NomEmp()
        Mostrar(11, datTab)
    End Sub

    Private Sub btnPluLoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPluLoc.Click
        modLocx = Pedir("Localización", 1)
        If modLocx <> "" Then Mostrar(12, Consultar(Sql_Plu(" AND AvtPlu_Loc = @p0"), modLocx))
    End Sub

    Private Sub btnVtasTipo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVtasTipo.Click
        ' The sale types are the payment PLUs of the configuration: dining room, take away, delivery, drive-in, rooms.
        Mostrar(13, Consultar("SELECT AvtAn9_Plu AS aPlu, MAX(AvtAn9_Noc) AS aNoc, COUNT(*) AS aNum, SUM(AvtAn9_Imp) AS aImp FROM AvtAn9 " & _
            "WHERE AvtAn9_Plu IN (@p0, @p1, @p2, @p3, @p4) GROUP BY AvtAn9_Plu ORDER BY 1", Trim(mPluCom), Trim(mPluLle), Trim(mPluDom), Trim(mPluAut), Trim(mPluCua)))
    End Sub

    Private Sub btnAudCtas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAudCtas.Click
        Dim datTab As DataTable = Consultar(strSqlCta & " ORDER BY 1")
        ' The collected total is computed from the returned rows and passed to the report in
        ' mdecTotCob.
        mdecTotCob = Sumar(datTab, "aCob")
        Mostrar(14, datTab)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim decTip(9) As Decimal
        mNumTar = Pedir("Número de cajero", 4)
        If mNumTar = "" Then Exit Sub
        Dim datTab As DataTable = Consultar(strSqlCta & " WHERE AvtCta_Caj = @p0 ORDER BY 1", mNumTar)
        ' Payments the cashier took, by kind (the PLU's first two digits, 91 to 99).
        For Each datRow As DataRow In Consultar("SELECT LEFT(AvtAn9_Plu,2) AS aTip, SUM(AvtAn9_Imp) AS aImp FROM AvtAn9 WHERE AvtAn9_Meo = @p0 GROUP BY LEFT(AvtAn9_Plu,2)", mNumTar).Rows
            ' Val of the two-digit kind, Mod 10, gives the slot: "91" goes to 1 and "99" to 9.
            ' Only slots 1 to 4, 8 and 9 are copied out below, and a kind with no lines stays 0.
            decTip(Val(datRow("aTip")) Mod 10) = datRow("aImp")
        Next
        mdec91 = decTip(1) : mdec92 = decTip(2) : mdec93 = decTip(3) : mdec94 = decTip(4) : mdec98 = decTip(8) : mdec99 = decTip(9)
        mdecTotCob = Sumar(datTab, "aCob")
        Leer_NomEmp()
        mNumCms = mNumTar
        mNomCms = mNomTar
        ' The lines below read mdecDlls, mdecEntEfe and mdecSalEfe as they stand after this call.
        Calcular_Dolares()
        ' 91102 is cash in dollars, taken in pesos at the configured exchange rate.
        mTc = Val(modTar)
        mPesos = mdecDlls
        ' A zero or non-numeric rate gives 0 dollars instead of a division by zero. For example,
        ' 200 pesos at 20 give 10.00.
        mDlls = IIf(mTc = 0, 0, Math.Round(mPesos / mTc, 2))
        ' Net cash is kind-91 payments plus cash entries minus cash exits, for example 1000 + 200
        ' - 50 = 1150.
        mdecEfeNet = mdec91 + mdecEntEfe - mdecSalEfe
        Mostrar(25, datTab)
    End Sub

    Private Sub btnCanc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCanc.Click
        Mostrar(15, Consultar(Sql_Lin("AvtVod", ", #_Ger AS aGer, #_Mot AS aMot")))
    End Sub

    Private Sub btnCort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCort.Click
        ' Courtesies are the 94xxx payment lines (the adjustments Leer_Ajuste looks for); discounts, the items' AvtPlu_Des.
        Mostrar(16, Consultar(Sql_An9("LEFT(AvtAn9_Plu,2) = '94'", " UNION ALL SELECT AvtPlu_Cta, AvtPlu_Hor, AvtPlu_Plu, AvtPlu_Noc, " & _
            "AvtPlu_Mea, AvtPlu_Des FROM AvtPlu WHERE AvtPlu_Des <> 0")))
    End Sub

    Private Sub btnCtasTransf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCtasTransf.Click
        Mostrar(17, Consultar("SELECT AvtTrf_Cta AS aCta, AvtTrf_Ct2 AS aCt2, AvtTrf_Hor AS aHor, AvtTrf_Mea AS aMea, AvtTrf_Meo AS aMeo, " & _
            "AvtTrf_Imp AS aImp FROM AvtTrf ORDER BY 1"))
    End Sub

    Private Sub btnPlusDivididos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlusDivididos.Click
        Mostrar(18, Consultar(Sql_Lin("AvtSpl", ", #_Spl AS aSpl")))
    End Sub

    Private Sub btnProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProp.Click
        If Not Pedir_Caj() Then Exit Sub
        ' Reports 19 and 20 are used when the cashier filter is on, and 26 and 27 when it is off.
        Mostrar(IIf(mFilPorCaj = "1", 19, 26), Consultar("SELECT " & Sql_Mro("AvtAn9_Mea") & ", COUNT(*) AS aNum, SUM(AvtAn9_Imp) AS aImp FROM AvtAn9 " & _
            "WHERE " & Fil_Pro() & " GROUP BY AvtAn9_Mea ORDER BY 1", mCaj))
    End Sub

    Private Sub btnPropTarj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPropTarj.Click
        If Not Pedir_Caj() Then Exit Sub
        mNumTar = Pedir("Número de tarjeta", 4)
        If mNumTar = "" Then Exit Sub
        ' @p0 is the cashier, which is empty and unused when there is no filter, and @p1 is the
        ' card, so mCaj is always passed first.
        Dim datTab As DataTable = Consultar(Sql_An9(Fil_Pro() & " AND AvtAn9_Mea = @p1"), mCaj, mNumTar)
        Leer_NomEmp()
        Mostrar(IIf(mFilPorCaj = "1", 20, 27), datTab)
    End Sub

    Private Sub btnCms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCms.Click
        Mostrar(21, Consultar(Sql_Cms("AvtCms", "1")))
    End Sub

    Private Sub btnVtaCms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVtaCms.Click
        Detalle_Cms(22, "AvtCms", "1", "2", "Número de vendedor")
    End Sub

    Private Sub btnCmsMro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCmsMro.Click
        ' mRep is "1" only when strTab3 is "1", and "0" for any other value.
        mRep = IIf(strTab3 = "1", "1", "0")
        Mostrar(23, Consultar(Sql_Cms("AvtCmsMro", "2")))
    End Sub

    Private Sub btnCmsMroDet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCmsMroDet.Click
        mRep = IIf(strTab3 = "1", "1", "0")
        Detalle_Cms(24, "AvtCmsMro", "2", "1", "Número de mesero")
    End Sub

End Class
