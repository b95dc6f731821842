' Keeps open-account charges in step with their posted items, checks that the PLUs and employees
' named in an exported order file still exist in the catalog, and works out waiter commissions. It
' also loads settings from an encrypted file and reads the license status. The methods pass values
' through form fields (strRegX, decCarX, strPlu, strCta, strMsg) instead of parameters, so each
' one expects the previous one to have set those fields. Database writes are built as SQL text
' with PreparaStr, placed on an adapter command, and run by Actualiza_datos or Actualiza_datos2,
' which find that command by matching strDatos. Verifica_Plus and Verifica_Emps write their
' findings to file number 2, so it must already be open for output.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports System.Math
Imports System.Management

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Declarar los objetos comunes para navegar(tabla productos ) "

#End Region

#Region " Declarar los objetos comunes para navegar(tabla Sumas ) "
#End Region

#Region " Declarar los objetos comunes para navegar( Cuentas ) "
    ''' <summary>
    ''' Exhibe_Ctas fills these and Reg_CtaAbi reads them; davCta is the default view of the
    ''' "tabCta" table and is also the data source of grdCta.
    ''' </summary>
    Dim dapCta As New SqlDataAdapter
    Dim dasCta As DataSet
    Dim davCta As DataView
    Dim datCta As DataTable

#End Region
#Region " Declarar los objetos comunes para navegar( Cdx ) "
#End Region

    ''' <summary>
    ''' Counts the PLUs and employees reported as missing by Verifica_Plus and Verifica_Emps;
    ''' neither method resets it, so the count runs on across both.
    ''' </summary>
    Dim intKont As Integer

    Dim decCarX As Decimal
    Dim decIvaX As Decimal

    Dim decCarTem As Decimal 'Para acumular differentes Totales de Cargos

    ''' <summary>
    ''' Text of the current finding, built by a Verifica_ method and written by Crear_ArchivoTxt.
    ''' </summary>
    Dim strMsg As String

    ''' <summary>
    ''' Input and output of Convertir_Base40_a_Base10: four characters in, six digits out.
    ''' </summary>
    Dim strB40 As String
    Dim strB10 As String

    Dim strRegX As String

    ''' <summary>
    ''' One base-40 digit each; dblP4 is the most significant.
    ''' </summary>
    Dim dblP1 As Double
    Dim dblP2 As Double
    Dim dblP3 As Double
    Dim dblP4 As Double
    Dim dblB10 As Double
    ''' <summary>
    ''' Set by Leer_Plu and read by Verifica_Plus right after each call.
    ''' </summary>
    Dim bolExistePlu As Boolean

    'Para navegar

    Dim cnnBDAut As New SqlConnection
    Dim strCnnBDAut As String
    Dim dapLic As New SqlDataAdapter
    Dim cmdLic As New SqlCommand
    Dim darLic As SqlDataReader
    Dim strLic As String
    Dim strVerSft As String
    Dim strSvrSqlCnx As String


    ''' <summary>
    ''' Inserts one AvtSpl row whose values come in column order from the form fields; decimals go
    ''' through PreparaStr as text, and a blank field is sent as NULL.
    ''' </summary>
    Private Sub Grabar_PluSpl()
        Try
            strNomAvt = "INSERT INTO AvtSpl VALUES (" & PreparaStr(strPlu) & "," & PreparaStr(strHor) & "," & _
            PreparaStr(strFecG) & "," & PreparaStr(strPos) & "," & PreparaStr(strCta) & "," & _
            PreparaStr(strNot) & "," & PreparaStr(strQty) & "," & PreparaStr(strVod) & "," & _
            PreparaStr(strNoc) & "," & PreparaStr(decCan) & "," & PreparaStr(decImp) & "," & _
            PreparaStr(decDes) & "," & PreparaStr(strMea) & "," & PreparaStr(strMeo) & "," & _
            PreparaStr(strLoc) & "," & PreparaStr(strGer) & "," & PreparaStr(decPro) & "," & _
            PreparaStr(strRcd) & "," & PreparaStr(strPtr) & "," & PreparaStr(strnolPlu) & "," & _
            PreparaStr(strGtecanc) & "," & PreparaStr(strSpl) & ")"

            ' Actualiza el archivo
            dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)
            ' Actualiza_datos2 finds the command by this text and runs it without opening a
            ' connection, so cnnBDAvt must already be open.
            strDatos = strNomAvt
            Actualiza_datos2()

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs after the insert has been attempted, whether or not it succeeded.
            dapNomAvt.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' For each account row whose stored charge is zero or unreadable, Actualiza_Cargo recalculates
    ''' it from the posted items; it updates the row, or deletes it when the recalculated total is
    ''' still zero.
    ''' </summary>
    Private Sub Reg_CtaAbi()
        Exhibe_Ctas()
        If Not davCta Is Nothing AndAlso davCta.Count > 0 Then
            intMax = davCta.Count
            Parametros_ProgressBar()
            For intI = 0 To davCta.Count - 1
                PBar1.PerformStep()
                ' Moving the grid's current row keeps the grid in step; the view is then read at
                ' that same index.
                grdCta.CurrentRowIndex = intI
                Try
                    ' A NULL or missing column makes the cast throw, so the value falls back to an
                    ' empty string or zero.
                    strRegX = davCta(grdCta.CurrentRowIndex).Item("aReg")
                Catch ex As Exception
                    strRegX = ""
                End Try
                Try
                    decCarX = davCta(grdCta.CurrentRowIndex).Item("aCar")
                Catch ex As Exception
                    decCarX = 0
                End Try
                Try
                    decIvaX = davCta(grdCta.CurrentRowIndex).Item("aIva")
                Catch ex As Exception
                    decIvaX = 0
                End Try
                ' Only rows with a zero charge are recalculated; rows that already have a charge
                ' are left alone.
                If decCarX = 0 Then
                    Actualiza_Cargo()
                End If
            Next
            PBar1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Loads the account register, charge and tax into an in-memory table and binds it to grdCta;
    ''' the connection is closed again in Finally, and the view still works because Fill has already
    ''' copied the rows.
    ''' </summary>
    Private Sub Exhibe_Ctas()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            strCta = "SELECT AvtCta_Reg AS aReg, AvtCta_Car AS aCar, AvtCta_Iva AS aIva FROM AvtCta"
            dapCta.SelectCommand = New SqlCommand(strCta, cnnBDAvt)
            dasCta = New DataSet
            dapCta.Fill(dasCta, "tabCta")
            datCta = dasCta.Tables("tabCta")
            If Not dasCta Is Nothing Then
                davCta = New DataView
                davCta = dasCta.Tables("tabCta").DefaultView
                grdCta.DataSource = davCta
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCta.Dispose()
            If Not dasCta Is Nothing Then dasCta.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Adds up the non-voided amounts for strRegX in avtPlus and in avtAnt, then writes the total
    ''' to avtCta or deletes the account.
    ''' </summary>
    Private Sub Actualiza_Cargo()
        decCarTem = 0
        cnnBDSum.ConnectionString = modstrcnnBDAvt
        cnnBDSum.Open()
        strSum = "SELECT SUM(avtPlus_Imp) FROM avtPlus WHERE avtPlus_Ptr = " & PreparaStr(strRegX) & _
        " AND NOT avtPlus_Vod = " & PreparaStr("V")
        cmdSum = New SqlCommand(strSum, cnnBDSum)
        Try
            ' SUM returns NULL when no rows match; converting DBNull to Decimal throws, so that
            ' case counts as 0.
            decCarX = cmdSum.ExecuteScalar()
        Catch ex As Exception
            decCarX = 0
        End Try
        decCarTem = decCarX

        strSum = "SELECT SUM(avtAnt_Imp) FROM avtAnt WHERE avtAnt_Ptr = " & PreparaStr(strRegX) & _
                " AND NOT avtAnt_Vod = " & PreparaStr("V")
        cmdSum = New SqlCommand(strSum, cnnBDSum)
        Try
            decCarX = cmdSum.ExecuteScalar()
        Catch ex As Exception
            decCarX = 0
        End Try
        ' For example, 120.50 from avtPlus plus 30 from avtAnt gives decCarX = 150.50, which is
        ' then stored in AvtCta_Car.
        decCarTem += decCarX
        decCarX = decCarTem
        cnnBDSum.Close()
        cnnBDSum.Dispose()
        ' Uses the closed cnnBDAvt, so this goes through Actualiza_datos, which opens the
        ' connection for this one command.
        If decCarX = 0 Then
            strAvt = "DELETE FROM avtCta  WHERE AvtCta_Reg = " & PreparaStr(strRegX)
            dapAvt.UpdateCommand = New SqlCommand(strAvt, cnnBDAvt)
            strDatos = strAvt
            Actualiza_datos()
        Else
            strAvt = "UPDATE avtCta SET AvtCta_Car = " & _
            PreparaStr(decCarX) & " WHERE AvtCta_Reg = " & PreparaStr(strRegX)
            dapAvt.UpdateCommand = New SqlCommand(strAvt, cnnBDAvt)
            strDatos = strAvt
            Actualiza_datos()
        End If
    End Sub

    ''' <summary>
    ''' Each of the four characters gives its code minus 48, so "0" is 0, "1" is 1 and so on; the
    ''' first character is the most significant.
    ''' </summary>
    Private Sub Convertir_Base40_a_Base10()
        dblP4 = Asc(Mid(strB40, 1, 1)) - 48
        dblP3 = Asc(Mid(strB40, 2, 1)) - 48
        dblP2 = Asc(Mid(strB40, 3, 1)) - 48
        dblP1 = Asc(Mid(strB40, 4, 1)) - 48
        ' Example: "0012" gives P4 = 0, P3 = 0, P2 = 1, P1 = 2, so 1*40 + 2 = 42 and strB10 =
        ' "000042".
        dblB10 = dblP1 * 1 + dblP2 * 40 + dblP3 * 1600 + dblP4 * 64000
        strB10 = dblB10
        Try
            ' Pads on the left to six digits; a result of seven digits (1,000,000 and up) gives
            ' StrDup a negative count, which throws, so strB10 becomes empty.
            strB10 = StrDup(6 - Len(strB10), "0") & strB10
        Catch ex As Exception
            strB10 = ""
        End Try
    End Sub

    ''' <summary>
    ''' Makes strPathPos the current directory, runs SNC_Export.exe hidden with fixed arguments, and
    ''' blocks until the process ends; a start failure only shows a message.
    ''' </summary>
    Private Sub Crear_AscB()
        ChDir(strPathPos)
        ' Se ejecuta el proceso de SNC_Export
        Try
            proLoc = New Process
            proLoc.StartInfo.FileName = "SNC_Export.exe"
            proLoc.StartInfo.Arguments = " XXX XXX -S POSB_CSV"
            proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            proLoc.Start()
            proLoc.WaitForExit()
            proLoc.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike PreparaStr, drops single quotes instead of doubling them and adds no surrounding
    ''' quotes; a blank value still gives the text NULL.
    ''' </summary>
    Private Function EliminaComillas(ByVal strValor As String) As String
        'Verifica si viene blancos o nulos 
        If strValor.Trim = "" Then
            Return "NULL"
        End If
        strValor = Replace(strValor, "'", "")
        Return strValor.Trim
    End Function

    ''' <summary>
    ''' Makes an SQL literal: blank or whitespace-only input gives unquoted NULL, anything else has
    ''' ' doubled, is trimmed and is wrapped in quotes, so " O'Neil " becomes 'O''Neil'. Decimal
    ''' arguments are converted to text first, so 0 gives '0' and not NULL.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        'Verifica si viene blancos o nulos 
        If strValor.Trim = "" Then
            Return "NULL"
        End If
        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"
    End Function

    ''' <summary>
    ''' Reads the order file line by line and checks each PLU record against the AvtCpc catalog;
    ''' every PLU that is not found is counted in intKont and written to file 2.
    ''' </summary>
    Private Sub Verifica_Plus()
        ChDir(strPathPos)
        Try
            cnnBDCat.ConnectionString = modstrcnnBDAvt
            cnnBDCat.Open()
            ' File number 3 is shared with Verifica_Emps; it is closed in Finally so that the
            ' other method can open it again.
            FileOpen(3, strPathPos & "\" & strOrder1, OpenMode.Input)
            intI = 0
            While Not EOF(3)
                strLinea = LineInput(3)
                intI += 1
                PBar1.PerformStep()
                ' The character at position 9 marks the record type; only "1" records carry a PLU,
                ' at positions 31 to 35.
                Select Case Mid(strLinea, 9, 1)
                    Case "1"
                        strPlu = Mid(strLinea, 31, 5)
                        strNocPlu = Mid(strLinea, 37, 8)
                        strCta = Mid(strLinea, 21, 6)
                        ' Five spaces means the record has no PLU, so no lookup is done.
                        If strPlu <> "     " Then
                            ' PLUS 
                            Leer_Plu()
                            If Not bolExistePlu Then
                                intKont += 1
                                strMsg = "Cuenta " & strCta & ":  El plu " & strPlu & " " & _
                                strNocPlu & " fué dado de baja de la Base de Datos POS-R"

                                Crear_ArchivoTxt()
                            End If
                        End If
                End Select
            End While
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            PBar1.Visible = False
            FileClose(3)
            cnnBDCat.Close()
            cnnBDCat.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same scan as Verifica_Plus for type "0" records, with the employee key at positions 91 to 94
    ''' checked through Leer_Emp.
    ''' </summary>
    Private Sub Verifica_Emps()
        ChDir(strPathPos)
        Try
            cnnBDEmp.ConnectionString = modstrcnnBDAvt
            cnnBDEmp.Open()
            FileOpen(3, strPathPos & "\" & strOrder1, OpenMode.Input)
            intI = 0
            While Not EOF(3)
                strLinea = LineInput(3)
                intI += 1
                Select Case Mid(strLinea, 9, 1)
                    Case "0"
                        strCve = Mid(strLinea, 91, 4)
                        strCta = Mid(strLinea, 21, 6)
                        strNoc = Mid(strLinea, 30, 6)
                        strStaCat = "1"
                        ' The lookup runs before the blank-key check, but its result is only used
                        ' when the key is not four spaces.
                        Leer_Emp()
                        If strCve <> "    " Then
                            If Not bolExisteEmp Then
                                intKont += 1
                                strMsg = "Cuenta " & strCta & ":  El Empleado " & strCve & " " & _
                                strNoc & " fué dado de baja de la Base de Datos POS-R"
                                Crear_ArchivoTxt()
                            End If
                        End If
                End Select
            End While
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            PBar1.Visible = False
            FileClose(3)
            cnnBDEmp.Close()
            cnnBDEmp.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Sets bolExistePlu to True only when AvtCpc returns at least one row for strPlu; on error it
    ''' stays False, so the PLU gets reported as missing.
    ''' </summary>
    Private Sub Leer_Plu()
        bolExistePlu = False
        Try
            strCat = "SELECT * FROM AvtCpc WHERE AvtCpc_Plu = " & PreparaStr(strPlu)
            cmdCat = New SqlCommand(strCat, cnnBDCat)
            dapCat.SelectCommand = New SqlCommand(strCat, cnnBDCat)
            darCat = cmdCat.ExecuteReader
            If darCat.HasRows Then
                If darCat.Read() Then
                    bolExistePlu = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCat.Dispose()
            dasCat.Dispose()
            ' The reader must be closed before the next call, because every lookup reuses the same
            ' open cnnBDCat.
            If Not darCat Is Nothing Then darCat.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Opens strArch in notepad.exe from the utilities directory and waits until the user closes
    ''' it.
    ''' </summary>
    Private Sub Exhibe_Errores()
        Try
            proLoc = New Process
            proLoc.StartInfo.FileName = strPF & strDirUti & "notepad.exe"
            proLoc.StartInfo.Arguments = strArch
            proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            proLoc.Start()
            proLoc.WaitForExit()
            proLoc.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes strMsg as one line to file number 2; PrintLine sits outside the Try blocks, so an
    ''' error there goes back to the caller.
    ''' </summary>
    Private Sub Crear_ArchivoTxt()
        strLinea = ""
        Try
            strLinea = strMsg
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
        Try
            Print(2, strLinea)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
        PrintLine(2)
    End Sub

    ''' <summary>
    ''' Records agent commissions when mPluCms is set and waiter commissions when mPluCmsMro is set;
    ''' for waiters it computes aCmsMro for every row of vwCmsMro2 and, when strTab3 is "0", passes
    ''' each row on to Actualizar_ComisionesPorMesero.
    ''' </summary>
    Private Sub Grabar_Comisiones()
        If mPluCms <> "" Then
            Registrar_Comisiones_Comisionista()
        End If
        If mPluCmsMro <> "" Then
            Registrar_Comisiones_Mesero()

            bolPrimero = True
            decPrimero = 0
            ' Cargar_Grid runs strCdx and fills davCdx and grdCdx, which the loops below read.
            strCdx = "SELECT * FROM vwCmsMro2 ORDER BY aPre DESC "
            Cargar_Grid()

            intMax = davCdx.Count
            Parametros_ProgressBar()

            For intI = 0 To davCdx.Count - 1
                PBar1.PerformStep()
                grdCdx.CurrentRowIndex = intI
                Try
                    decImp = davCdx(grdCdx.CurrentRowIndex).Item("aBon")
                Catch ex As Exception
                    decImp = 0
                End Try
                ' Rows come sorted by aPre descending. The first row's aBon is kept in decPrimero,
                ' and every row whose aBon equals it earns decCms1. All other rows earn decCms2. For
                ' example, with decCms1 = 0.05 and decCms2 = 0.03, a first bonus of 1000 gives 50,
                ' and a later 800 gives 24.
                If bolPrimero Then
                    decBon = decCms1 * decImp
                    ' The value is set only in the in-memory row; this method has no database
                    ' write for it.
                    davCdx(grdCdx.CurrentRowIndex).Item("aCmsMro") = decBon
                    decPrimero = decImp
                    bolPrimero = False
                Else
                    If decImp = decPrimero Then
                        decBon = decCms1 * decImp
                        davCdx(grdCdx.CurrentRowIndex).Item("aCmsMro") = decBon
                    Else
                        decBon = decCms2 * decImp
                        davCdx(grdCdx.CurrentRowIndex).Item("aCmsMro") = decBon
                    End If
                End If
            Next
            PBar1.Visible = False

            'Para visualizar los datos
            For intI = 0 To davCdx.Count - 1
                ' Only moves the grid through every row in turn; nothing is computed here.
                grdCdx.CurrentRowIndex = intI
            Next


            ' Si la tab 3 es 0 Fecha, graba en AvtAju
            If strTab3 = "0" Then
                ' These flags are reset here but are not read in this loop.
                bolPrimero = True
                decPrimero = 0
                cnnBDAvt.ConnectionString = modstrcnnBDAvt
                cnnBDAvt.Open()
                cnnBDAju.ConnectionString = modstrcnnBDAvt
                cnnBDAju.Open()
                intMax = davCdx.Count
                Parametros_ProgressBar()
                ' There is no Catch, so an error in any row stops the loop, and it goes up to the
                ' caller only after both connections are closed.
                Try
                    For intI = 0 To davCdx.Count - 1
                        PBar1.PerformStep()
                        grdCdx.CurrentRowIndex = intI
                        ' aPlu2 and aBon for the current row are handed on to
                        ' Actualizar_ComisionesPorMesero through strNumEmp and decImp.
                        strNumEmp = davCdx(grdCdx.CurrentRowIndex).Item("aPlu2")
                        Try
                            decImp = davCdx(grdCdx.CurrentRowIndex).Item("aBon")
                        Catch ex As Exception
                            decImp = 0
                        End Try
                        ' 26/04/05 Actualizar_ComisionesPorMesero
                        Actualizar_ComisionesPorMesero()
                    Next
                Finally
                    PBar1.Visible = False
                    cnnBDAvt.Close()
                    cnnBDAvt.Dispose()
                    cnnBDAju.Close()
                    cnnBDAju.Dispose()
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads only the first line of ss.dat, decrypts it, and splits the result into nine fields of
    ''' 10 characters each; any error is ignored and the fields cleared above stay empty.
    ''' </summary>
    Private Sub Leer_SsDat()
        mPswUsr = ""
        mPswDoc = ""
        mPswSft = ""
        mPswUti = ""
        mPswSql = ""
        mPswLic = ""
        strVerSft = strPF & strDirUti & "ss.dat"
        Try
            objStreamReader = New StreamReader(strVerSft)
            strLinea = objStreamReader.ReadLine()
            objDesencriptado = FuncCls.DecryptPassword(strLinea)
            strLinea = objDesencriptado.ToString
            ' Mid gives an empty string once the start is past the end of the text, so a short
            ' line leaves the later fields empty.
            mPswUsr = Mid(strLinea, 1, 10).Trim()
            mPswDoc = Mid(strLinea, 11, 10).Trim()
            mPswSft = Mid(strLinea, 21, 10).Trim()
            mPswUti = Mid(strLinea, 31, 10).Trim()
            mPswSql = Mid(strLinea, 41, 10).Trim()
            mPswBd = Mid(strLinea, 51, 10).Trim()
            mPswSrv = Mid(strLinea, 61, 10).Trim()
            mPswLic = Mid(strLinea, 71, 10).Trim()
            mFecVal = Mid(strLinea, 81, 10).Trim()
            ' Both addresses are built from the decrypted fields and mSvr.
            mstrPathSvrSqlSft = "http://" & mPswUsr & ":" & mPswSft & "@" & mSvr
            mstrUrl = "http://" & mPswUsr & ":" & mPswDoc & "@" & mSvr
            objStreamReader.Close()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the license key in AutLicencias on mSvr; bolError stays True unless a row is read,
    ''' and mSta gets that row's second column.
    ''' </summary>
    Private Sub Leer_StatusActivo()
        bolError = True
        ' The SQL Server address is given as host and port.
        strSvrSqlCnx = mSvr & ",1433"
        strCnnBDAut = "Data Source=" & strSvrSqlCnx & _
        ";User ID=sa" & _
        ";Password=" & modPswSql & _
        ";Initial Catalog=BDAut"
        Try
            cnnBDAut.ConnectionString = strCnnBDAut
            cnnBDAut.Open()
            ' The key is modClaveLicencia followed directly by modLicPc.
            strLic = "SELECT * FROM AutLicencias WHERE AutLicencias_Cve = " & PreparaStr(modClaveLicencia & modLicPc)
            cmdLic = New SqlCommand(strLic, cnnBDAut)
            dapLic.SelectCommand = New SqlCommand(strLic, cnnBDAut)
            darLic = cmdLic.ExecuteReader
            If darLic.HasRows Then
                If darLic.Read() Then
                    Try
                        ' A value in the second column that is NULL or not a 16-bit integer gives
                        ' "0".
                        mSta = darLic.GetInt16(1).ToString
                    Catch ex As Exception
                        mSta = "0"
                    End Try
                    bolError = False
                End If
            End If
        Catch ex As Exception
        Finally
            cmdLic.Dispose()
            dapLic.Dispose()
            cnnBDAut.Close()
            cnnBDAut.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the command that the caller left in one of the adapters (its text is strDatos) on the
    ''' connection the caller gave it, which is open.
    ''' </summary>
    Private Sub Actualiza_datos2(Optional ByVal bolAbrir As Boolean = False)
        Dim dap As SqlDataAdapter
        Dim cmd As SqlCommand
        ' Looks for the first Insert or Update command, across these five adapters, whose text
        ' equals strDatos; if none matches, nothing runs.
        For Each dap In New SqlDataAdapter() {dapAvt, dapEmp, dapCli, dapNomAvt, dapNomEys}
            For Each cmd In New SqlCommand() {dap.InsertCommand, dap.UpdateCommand}
                If Not cmd Is Nothing AndAlso cmd.CommandText = strDatos Then
                    ' Both commands are cleared before running, so the same SQL is not found and
                    ' run again on a later call.
                    dap.InsertCommand = Nothing
                    dap.UpdateCommand = Nothing
                    If bolAbrir Then
                        cmd.Connection.ConnectionString = modstrcnnBDAvt
                        cmd.Connection.Open()
                    End If
                    Try
                        cmd.ExecuteNonQuery()
                    Finally
                        If bolAbrir Then cmd.Connection.Close()
                    End Try
                    ' Only the first match runs.
                    Exit Sub
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Same as Actualiza_datos2 for a caller whose connection is closed: it is opened for this
    ''' command only.
    ''' </summary>
    Private Sub Actualiza_datos()
        Actualiza_datos2(True)
    End Sub

    ''' <summary>
    ''' VBFixedString makes FileGet and FilePut treat Linea as exactly 512 characters and Linea2 as
    ''' exactly 256.
    ''' </summary>
    Public Structure POSB
        <VBFixedString(512)> Public Linea As String
    End Structure
    Public Structure POSB2
        <VBFixedString(256)> Public Linea2 As String
    End Structure

End Class
