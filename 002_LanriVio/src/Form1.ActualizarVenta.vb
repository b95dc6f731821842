' Brings the sales queue into the point of sale. It copies the selected order queue file into
' c:\pos\ventas.que, either locally or from the server share, and then always calls
' Instalar_Venta. Other helpers decrypt the first line of the POS configuration and license key
' files and slice fixed character positions into module variables; later steps read those values,
' such as mPluCms, mCatCms1, mCatCms2, mPluDescBono and mAju. Registrar_Comisiones_Comisionista
' walks the AvtOr1 lines and pairs each commission line with the line right after it, while
' Actualizar_Bono writes per-waiter bonuses to avtCmsMro. Most methods share their working values
' through the form-level fields below, not through parameters.
Imports brivenor_Instalaciones.dllInstServSierra
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"
    ''' <summary>
    ''' Calcular_Dolares opens and disposes cnnBDSum. Registrar_Comisiones_Comisionista opens
    ''' cnnBDAvt, cnnBDCat and cnnBDEmp and disposes them in its Finally block. Leer_Ajuste runs its
    ''' reader on cnnBDAju, which must already be open when it is called.
    ''' </summary>
    Private cnnBDAvt As New System.Data.SqlClient.SqlConnection
    Private cnnBDAju As New System.Data.SqlClient.SqlConnection
    Private cnnBDSum As New System.Data.SqlClient.SqlConnection
    Private cnnBDCat As New System.Data.SqlClient.SqlConnection
    Private cnnBDEmp As New System.Data.SqlClient.SqlConnection

    ''' <summary>
    ''' Imprimir_Ventas shows this form modally, so it must already hold a form instance by then.
    ''' </summary>
    Private frmConVta As frmPos_ConsultarVtas

    Dim strDatos As String

    Dim dapAvt As New System.Data.SqlClient.SqlDataAdapter
    Dim strAvt As String

    Dim dapAju As New System.Data.SqlClient.SqlDataAdapter
    Dim darAju As System.Data.SqlClient.SqlDataReader
    Dim cmdAju As System.Data.SqlClient.SqlCommand
    Dim strAju As String

    Dim cmdSum As System.Data.SqlClient.SqlCommand
    Dim strSum As String
    Dim strCta As String
    Dim strCdx As String
    ''' <summary>
    ''' The loop in Registrar_Comisiones_Comisionista iterates davCdx after Cargar_Grid runs, right
    ''' after strCdx is set. Actualizar_Bono does the same with davCdx2, Cargar_Grid2 and strCdx2.
    ''' </summary>
    Dim davCdx As DataView
    Dim strCdx2 As String
    Dim davCdx2 As DataView

    Dim strLicencia As String
    Dim bolError As Boolean

    Dim strPF As String
    Dim intI As Integer
    Dim intJ As Integer
    Dim intCon As Integer
    Dim intMax As Integer
    Dim bolAju As Boolean
    Dim strClaveLicencia As String
    Dim strPathOrder As String

    Dim strFec As String
    Dim proLoc As Process

    Dim decCan As Decimal
    Dim decImp As Decimal
    Dim strPtr As String
    Dim strPlu As String
    Dim strHor As String
    Dim strFecG As String

    Dim strPos As String
    Dim strNot As String
    Dim strQty As String

    Dim strNoc As String
    Dim strNocPlu As String
    Dim strnolPlu As String

    Dim strNumEmp As String
    Dim strNomEmpC As String
    Dim strNomEmpL As String

    Dim datFec As Date

    Dim strPlu1 As String
    Dim strNoc1 As String
    Dim strNol1 As String
    Dim strPlu2 As String
    Dim strNoc2 As String
    Dim strNol2 As String
    Dim decCms As Decimal
    Dim decPreTem As Decimal
    Dim decBon As Decimal

    ''' <summary>
    ''' These hold the commission state. decCms1 and decCms2 are the two rates, decPrimero is the
    ''' reference amount, bolCms marks that the previous AvtOr1 line was a commission line, and
    ''' bolErrorCms records that some line went to the unassigned-PLU text file.
    ''' </summary>
    Dim decPrimero As Decimal
    Dim decCms1 As Decimal
    Dim decCms2 As Decimal
    Dim bolCms As Boolean
    Dim bolErrorCms As Boolean

    ''' <summary>
    ''' Registrar_Comisiones_Comisionista fills these fields from the latest commission line. They
    ''' stay in place while the following line is examined, and decImpX decides whether an unmatched
    ''' line is logged.
    ''' </summary>
    Dim strRegiX As String
    Dim strPluX As String
    Dim strNomcPluX As String
    Dim strnomlPluX As String
    Dim strCtaX As String
    Dim strHorX As String
    Dim strPosX As String
    Dim strMroX As String
    Dim strNomcMroX As String
    Dim strnomlMroX As String
    Dim strFecX As String
    Dim strNomEmpX As String
    Dim decCanX As Decimal
    Dim decImpX As Decimal
    Dim strTxt As String
    Dim strPathArchTxt As String

    Dim bolPrimero As Boolean
    Dim strDirUti As String
#End Region
#Region "Declaraciones0"
    ''' <summary>
    ''' Its DecryptPassword turns the encrypted first line of CfgPos.txt and of each license key
    ''' file into the plain fixed-width record that the readers slice with Mid.
    ''' </summary>
    Private FuncCls As New EncDecMD5
    Private strNomSvr As String
    Dim objStreamReader As System.IO.StreamReader
    Dim objDesencriptado As Object
    Dim strFue As String
    Dim strDes As String

    Dim strLinea As String
    Dim strArch As String
    Dim strMsgAnt As String
    Dim strHor1 As String
    Dim strHor2 As String
    Dim strTab3 As String
#End Region
#Region "Calcular_Dolares"
    ''' <summary>
    ''' All three totals come from ExecuteScalar. When no rows match, SUM returns NULL and the
    ''' conversion to Decimal throws, so the Catch blocks leave the total at 0 instead of stopping
    ''' the method.
    ''' </summary>
    Private Sub Calcular_Dolares()
        cnnBDSum.ConnectionString = modstrcnnBDAvt
        cnnBDSum.Open()

        mdecDlls = 0
        strSum = "SELECT SUM(AvtAn9_Imp) FROM AvtAn9 WHERE AvtAn9_Plu = " & PreparaStr("91102") & " AND AvtAn9_Meo = " & PreparaStr(mNumTar)
        cmdSum = New System.Data.SqlClient.SqlCommand(strSum, cnnBDSum)
        Try
            mdecDlls = cmdSum.ExecuteScalar
        Catch ex As Exception
            mdecDlls = 0
        End Try

        ' The two AvtPlu totals are negated after they are read, so a stored sum of -50 ends up as
        ' 50 in mdecEntEfe or mdecSalEfe.
        mdecEntEfe = 0
        strSum = "SELECT SUM(AvtPlu_Imp) FROM AvtPlu WHERE AvtPlu_Plu = " & PreparaStr("97101") & " AND AvtPlu_Meo = " & PreparaStr(mNumTar)
        cmdSum = New System.Data.SqlClient.SqlCommand(strSum, cnnBDSum)
        Try
            mdecEntEfe = cmdSum.ExecuteScalar
        Catch ex As Exception
            mdecEntEfe = 0
        End Try
        mdecEntEfe = -mdecEntEfe

        mdecSalEfe = 0
        strSum = "SELECT SUM(AvtPlu_Imp) FROM AvtPlu WHERE AvtPlu_Plu = " & PreparaStr("97301") & " AND AvtPlu_Meo = " & PreparaStr(mNumTar)
        cmdSum = New System.Data.SqlClient.SqlCommand(strSum, cnnBDSum)
        Try
            mdecSalEfe = cmdSum.ExecuteScalar
        Catch ex As Exception
            mdecSalEfe = 0
        End Try
        mdecSalEfe = -mdecSalEfe

        ' The connection is closed and disposed here, and the next call sets its ConnectionString
        ' again before opening it.
        cnnBDSum.Close()
        cnnBDSum.Dispose()
    End Sub
#End Region

#Region "Imprimir_Ventas"
    Private Sub Imprimir_Ventas()
        mdatVta = dtpFec.Value.Date
        frmConVta.ShowDialog()
        ' mMsg is set back to strMsgAnt after the dialog closes, so anything the dialog left in
        ' mMsg is discarded.
        mMsg = strMsgAnt
    End Sub
#End Region
#Region "Exhibe_PlusNoAsignados"
    ''' <summary>
    ''' This only acts when the last run of Registrar_Comisiones_Comisionista set bolErrorCms. It
    ''' opens the same text file that run wrote to.
    ''' </summary>
    Private Sub Exhibe_PlusNoAsignados()
        If bolErrorCms Then
            Beep()
            strTxt = strPathArchTxt & "PlusSinAsignarComisionista.txt"
            Try
                proLoc = New Process
                proLoc.StartInfo.FileName = strPF & strDirUti & "notepad.exe"
                proLoc.StartInfo.Arguments = strTxt
                proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                proLoc.Start()
                ' WaitForExit blocks this form until the user closes the editor. Any failure, such
                ' as a missing executable under strPF & strDirUti, is only shown in a message box.
                proLoc.WaitForExit()
                proLoc.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub
#End Region
#Region "Verificar_ActualizarVentas"
    ''' <summary>
    ''' The order number and date are published to module variables before any check runs. A copy
    ''' runs only for order 0 with an empty mMsg. Any other order number just clears mMsg.
    ''' </summary>
    Private Sub Verificar_ActualizarVentas()
        mOrd = Me.nudOrd.Value.ToString
        modDatVenta = Me.dtpFec.Value.Date
        If Me.nudOrd.Value = 0 Then
            If mMsg = "" Then
                Actualizar_Venta()
            End If
        Else
            mMsg = ""
        End If
    End Sub
#End Region

#Region "Leer_CfgPos"
    Private Sub Leer_CfgPos()
        ' Mid(CurDir, 1, 2) keeps the drive part of the current directory, so on drive D: the path
        ' becomes D:\Pos\CfgPos.txt.
        strArch = Mid(CurDir, 1, 2) & "\Pos\CfgPos.txt"
        Try
            objStreamReader = New System.IO.StreamReader(strArch)
            strLinea = objStreamReader.ReadLine
            objDesencriptado = FuncCls.DecryptPassword(strLinea)
            strLinea = objDesencriptado.ToString
            ' Mid is 1-based with a length, so Mid(strLinea, 5, 60) takes characters 5 to 64. A
            ' decrypted line shorter than a field's start gives empty strings rather than an
            ' error, so a short record leaves the later settings blank.
            modPos = Mid(strLinea, 1, 2)                                        'Renglon de POS
            modLoc = Mid(strLinea, 3, 1).Trim                                   'Tipo de Operación
            mExhImp = Mid(strLinea, 4, 1).Trim                                  'Exhibición o no de importes
            modSvr = Mid(strLinea, 5, 60).Trim                                  'PC Servidor
            modImpn = Mid(strLinea, 65, 60).Trim                                'Impresora normal
            modPsw = Mid(strLinea, 125, 10).Trim                                'Contraseña
            modTar = Mid(strLinea, 135, 4).Trim                                 'Tipo de cambio por omisión
            mPluCom = Mid(strLinea, 139, 5)                                     'Plu de comisión
            mPluLle = Mid(strLinea, 144, 5)                                     'Plu de propina comisionista lleva
            mPluDom = Mid(strLinea, 149, 5)                                     'Plu de propina comisionista trae
            mPluAut = Mid(strLinea, 154, 5)                                     'Plu de propina autosevicio
            mPluCua = Mid(strLinea, 159, 5)                                     'Plu de propina cuarto
            mPluCms = Mid(strLinea, 164, 2)                                     'Dos primeros dígitos, PLu para sacar comisiones
            mPluCmsMro = Mid(strLinea, 166, 4)                                  'Plu para asignar comisiones a meseros
            mPluCms1 = Mid(strLinea, 170, 5)                                    'Plu para asignar comisión a meseros
            mPluCms2 = Mid(strLinea, 175, 5)                                    'Plu para asignar comisión a meseros
            mAju = Mid(strLinea, 180, 1)                                        'Si se ocupa el ajuste por mesero
            mPluDescBono = Mid(strLinea, 181, 5)                                'Porcentaje de descuento de bonos a meseros (Tacos de 20)
            mCatCms1 = Mid(strLinea, 186, 2)                                    'Categoría del meserop 1
            mCatCms2 = Mid(strLinea, 188, 2)                                    'Categoría del meserop 2
            mExhZro = Mid(strLinea, 190, 1)                                     'Exhibir ceros
            strHor1 = Mid(strLinea, 191, 4)                                     'PluDes 1
            strHor2 = Mid(strLinea, 195, 4)                                     'PluDes 2
            strTab3 = Mid(strLinea, 199, 1)                                     'Tabla 3
            mFilPorCaj = Mid(strLinea, 200, 1)                                  '"1 = Por Cajero"
            mPorPro = Mid(strLinea, 201, 5)                                     '"10.0% = Porcentaje impuesto (IVA)"
            objStreamReader.Close()
            bolError = False
        Catch ex As Exception
            ' Any failure, including a missing file, assigns a fallback value to modPsw and sets
            ' bolError. All other settings keep whatever values they held before.
            modPsw = "1234567890"
            bolError = True
            If Not objStreamReader Is Nothing Then objStreamReader.Close()
        End Try
    End Sub
#End Region
#Region "Validar_CarpetaTrf"
    ''' <summary>
    ''' Both folders must exist before Registrar_Comisiones_Comisionista opens its text file under
    ''' strPathArchTxt. CreateDirectory also creates any missing parent folders.
    ''' </summary>
    Private Sub Validar_CarpetaTrf()
        'Validar que exista el directorio donde se guardan los archivos que se van a transferir
        If System.IO.Directory.Exists(strPathOrder) = False Then
            System.IO.Directory.CreateDirectory(strPathOrder)
        End If
        If System.IO.Directory.Exists(strPathArchTxt) = False Then
            System.IO.Directory.CreateDirectory(strPathArchTxt)
        End If
    End Sub
#End Region
#Region "Asigna_modCnx"
    Private Sub Asigna_modCnx()
        ' The code maps each known access string to a connection mode and a display label. Any
        ' unrecognised string falls back to mode 0, labelled "Local".
        Select Case modAccBd
            Case "010010"
                modCnx = 0
                strNomSvr = "Local"
            Case "010110"
                modCnx = 1
                strNomSvr = "Red"
            Case "011010"
                modCnx = 2
                strNomSvr = "Internet"
            Case Else
                modCnx = 0
                strNomSvr = "Local"
        End Select
    End Sub
#End Region
#Region "Leer_LicenciaTemporal"
    Private Sub Leer_LicenciaTemporal()
        ' The temporary key is read from a fixed name under \WinLic on the current drive. The
        ' license code it yields decides which key file Leer_Licencia_SSkey opens.
        strLicencia = Mid(CurDir, 1, 2) & "\WinLic\SS000000.key"
        Try
            objStreamReader = New System.IO.StreamReader(strLicencia)
            strLinea = objStreamReader.ReadLine
            objDesencriptado = FuncCls.DecryptPassword(strLinea)
            strLinea = objDesencriptado.ToString
            modClaveLicencia = Mid(strLinea, 1, 6).Trim                         'Clave de licencia
            modNombreEmpresa = Mid(strLinea, 7, 80).Trim                        'Nombre de la empresa
            modCodigo = Mid(strLinea, 87, 8).Trim                               'Código de licencia
            objStreamReader.Close()
            bolError = False
        Catch ex As Exception
            ' On failure, the previous license values remain and bolError tells the caller to
            ' stop.
            MessageBox.Show(ex.Message.ToString & vbCr & "Licencia temporal.", "Acceso no autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bolError = True
        End Try
    End Sub
#End Region
#Region "Leer_Licencia_SSkey"
    Private Sub Leer_Licencia_SSkey()
        ' This depends on Leer_LicenciaTemporal having set modClaveLicencia first. For a code
        ' ABC123, the path becomes modPathLics & "\SSABC123.key".
        strClaveLicencia = modClaveLicencia
        strLicencia = modPathLics & "\SS" & strClaveLicencia & ".key"
        Try
            objStreamReader = New System.IO.StreamReader(strLicencia)
            strLinea = objStreamReader.ReadLine
            objDesencriptado = FuncCls.DecryptPassword(strLinea)
            strLinea = objDesencriptado.ToString
            ' The same six characters at positions 710 to 715 fill both mLicAutPc and modLicPc.
            mLicAutPc = Mid(strLinea, 710, 6).Trim          'Número licencias autorizadas
            modLicPc = Mid(strLinea, 710, 6).Trim           'Número licencias autorizadas
            modAutorizaciones = Mid(strLinea, 103, 50).Trim 'Autorizaciones, de acuerdo a matriz
            modAutorizacionesDemo = Mid(strLinea, 153, 50).Trim
            modCnr = Mid(strLinea, 707, 3).Trim             'PuntosRetorno
            mCod = Mid(strLinea, 87, 8).Trim
            mCve = Mid(strLinea, 95, 8).Trim
            objStreamReader.Close()
            mExisteLicSs = True
        Catch ex As Exception
            ' When the key cannot be read, only mExisteLicSs changes; the other license fields
            ' keep their earlier values.
            mExisteLicSs = False
            MessageBox.Show(ex.Message.ToString, "Acceso no autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Parametros_ProgressBar"
    ''' <summary>
    ''' The caller must set intMax first. With Step = 1, each PerformStep advances the bar by one
    ''' processed row, so it fills exactly when every row is done.
    ''' </summary>
    Private Sub Parametros_ProgressBar()
        PBar1.Visible = True
        PBar1.Minimum = 0
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1
    End Sub
#End Region

    Private Sub btnAct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAct.Click
        Actualizar_Venta()
    End Sub
    Private Sub Actualizar_Venta()
        ' The file is treated as local when no server is configured, when the server name equals
        ' this computer's name, or when the name is "(local)". Otherwise the file is read from the
        ' server's shared c folder.
        If Len(modSvr) = 0 Or modComputername = modSvr Or modSvr = "(local)" Then
            Try
                If nudOrd.Value = 0 Then
                    ' Order 0 uses order.que, and any other number is appended to the name, so
                    ' order 3 copies order3.que. The selected file always overwrites
                    ' c:\pos\ventas.que.
                    strFue = "c:\pos\order.que"
                Else
                    strFue = "c:\pos\order" & nudOrd.Value.ToString & ".que"
                End If
                strDes = "c:\pos\ventas.que"
                FileCopy(strFue, strDes)
            Catch ex As System.Exception
                MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            Try
                If nudOrd.Value = 0 Then
                    strFue = "\\" & modSvr & "\c\pos\order.que"
                Else
                    strFue = "\\" & modSvr & "\c\pos\order" & nudOrd.Value.ToString & ".que"
                End If
                strDes = "c:\pos\ventas.que"
                FileCopy(strFue, strDes)
                ' The pos-b and pos-b.xxx copies are optional: their failures are ignored. They
                ' are attempted only after the main queue file has copied.
                Try
                    strFue = "\\" & modSvr & "\c\pos\pos-b"
                    strDes = "c:\pos\pos-b"
                    FileCopy(strFue, strDes)
                Catch ex As System.Exception

                End Try
                Try
                    strFue = "\\" & modSvr & "\c\pos\pos-b.xxx"
                    strDes = "c:\pos\pos-b.xxx"
                    FileCopy(strFue, strDes)
                Catch ex As System.Exception

                End Try
            Catch ex As System.Exception
                MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        ' Instalar_Venta runs even when a copy failed. In that case it works on whatever
        ' ventas.que already holds.
        Instalar_Venta()
    End Sub
#Region "Actualizar_ComisionesPorMesero"
    Private Sub Actualizar_ComisionesPorMesero()
        ' bolPrimero must be set True before a batch. The first amount seen becomes the reference:
        ' later equal amounts get decCms1, any other amount gets decCms2. For example, first 100
        ' gives decCms1, then 100 gives decCms1 and 80 gives decCms2.
        If bolPrimero Then
            decPrimero = decImp
            decCms = decCms1
            bolPrimero = False
        Else
            If decImp = decPrimero Then
                decCms = decCms1
            Else
                decCms = decCms2
            End If
        End If
        ' Actualizar_Bono reads decCms, so the rate must be chosen above before this call.
        Actualizar_Bono()
    End Sub
#End Region
#Region "Actualizar_Bono"
    Private Sub Actualizar_Bono()
        ' This overwrites decImp with each row's aBon, so after the call decImp no longer holds
        ' the sale amount that Actualizar_ComisionesPorMesero compared against decPrimero.
        strCdx2 = "SELECT * FROM vwCmsMro WHERE aPlu2 = " & PreparaStr(strNumEmp)
        Cargar_Grid2()
        For intJ = 0 To davCdx2.Count - 1
            ' The grid's current row is moved to intJ and then read back as the index, so the row
            ' read is always row intJ of davCdx2.
            grdCdx2.CurrentRowIndex = intJ
            Try
                ' If aCon cannot be read, intCon falls back to 1, and the UPDATE below then
                ' targets row 1 of avtCmsMro.
                intCon = davCdx2.Item(grdCdx2.CurrentRowIndex).Item("aCon")
            Catch ex As Exception
                intCon = 1
            End Try
            Try
                decImp = davCdx2.Item(grdCdx2.CurrentRowIndex).Item("aBon")
            Catch ex As Exception
                decImp = 0
            End Try
            Try
                strPtr = davCdx2.Item(grdCdx2.CurrentRowIndex).Item("aPtr")
            Catch ex As Exception
                strPtr = ""
            End Try
            Try
                ' mPluDescBono is the five-character text from the configuration and is converted
                ' implicitly. For example, decCms 10, a discount of 20 and aBon 5 give 10 × 0.8 ×
                ' 5 = 40. Text that is not numeric throws here, and the bonus falls back to 0.
                decBon = decCms * (1 - (mPluDescBono / 100)) * decImp
            Catch ex As Exception
                decBon = 0
            End Try

            ' When adjustments are enabled, any row of type 94 in AvtAn9 for the same aPtr cancels
            ' this bonus.
            If mAju = "1" Then
                Leer_Ajuste()
                If bolAju Then
                    decBon = 0
                End If
            End If
            ' A zero or negative bonus issues no UPDATE, so the existing AvtCmsMro_Cms value stays
            ' unchanged.
            If decBon > 0 Then
                strAvt = "UPDATE avtCmsMro " & _
                "SET AvtCmsMro_Cms = " & PreparaStr(decBon) & _
                    " WHERE AvtCmsMro_Con = " & PreparaStr(intCon)
                dapAvt.UpdateCommand = New System.Data.SqlClient.SqlCommand(strAvt, cnnBDAvt)
                strDatos = strAvt
                Actualiza_datos2()
            End If
        Next
    End Sub
#End Region
#Region "Leer_Ajuste"
    Private Sub Leer_Ajuste()
        Try
            ' bolAju is reset on every call, so a failed query reports no adjustment rather than
            ' the result of the previous row.
            bolAju = False
            strAju = "SELECT * FROM AvtAn9 WHERE AvtAn9_Ptr = " & PreparaStr(strPtr) & _
            " AND LEFT(AvtAn9_Plu,2) = " & PreparaStr("94")
            cmdAju = New System.Data.SqlClient.SqlCommand(strAju, cnnBDAju)
            dapAju.SelectCommand = New System.Data.SqlClient.SqlCommand(strAju, cnnBDAju)
            darAju = cmdAju.ExecuteReader
            ' Any matching row is enough: bolAju ends up True whether or not Read succeeds.
            If darAju.HasRows Then
                If darAju.Read() Then
                    bolAju = True
                End If
                bolAju = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdAju.Dispose()
            dapAju.Dispose()
            If Not darAju Is Nothing Then darAju.Close()
        End Try
    End Sub
#End Region

#Region "Registrar_Comisiones_Comisionista"
    Private Sub Registrar_Comisiones_Comisionista()
        ' Each AvtOr1 row carries one fixed-width line in aLin, and the loop below slices that
        ' line by character position.
        strCdx = "SELECT AvtOr1_Rcd AS aRcd, AvtOr1_Lin AS aLin FROM AvtOr1"
        Cargar_Grid()
        ' An empty table returns before any connection or file is opened, so the Finally block
        ' below never runs in that case.
        If davCdx.Count <= 0 Then
            Exit Sub
        End If
        cnnBDCat.ConnectionString = modstrcnnBDAvt
        cnnBDCat.Open()
        cnnBDAvt.ConnectionString = modstrcnnBDAvt
        cnnBDAvt.Open()
        cnnBDEmp.ConnectionString = modstrcnnBDAvt
        cnnBDEmp.Open()

        bolCms = False
        strArch = strPathArchTxt & "PlusSinAsignarComisionista.txt"
        Try
            ' Deleting the previous list ignores errors such as the file not existing. The file is
            ' then reopened as file number 2 for output, and that handle stays open until the
            ' Finally block closes it.
            Kill(strArch)
        Catch ex As Exception

        End Try
        FileOpen(2, strArch, OpenMode.Output)
        bolErrorCms = False

        intMax = davCdx.Count
        Parametros_ProgressBar()
        Try
            For intI = 0 To davCdx.Count - 1
                PBar1.PerformStep()
                grdCdx.CurrentRowIndex = intI
                Try
                    strLinea = davCdx.Item(grdCdx.CurrentRowIndex).Item("aLin")
                Catch ex As Exception
                    strLinea = ""
                End Try
                strPlu = Mid(strLinea, 31, 5)
                Leer_NolPLu()
                ' A line whose PLU, at characters 31 and 32, starts with the configured prefix
                ' mPluCms is a commission line. Its partner is the next line in the table.
                If Mid(strLinea, 31, 2) = mPluCms Then
                    ' A line marked V at character 30 skips both the parsing and bolCms. decCan
                    ' and decImp then keep the values from an earlier line, and that line does not
                    ' trigger the pairing.
                    If Not Mid(strLinea, 30, 1) = "V" Then
                        bolCms = True
                        strPlu1 = Mid(strLinea, 31, 5)
                        strPlu = strPlu1
                        Leer_NolPLu()
                        decCms = decPreTem
                        strNoc1 = strNocPlu
                        strNol1 = strnolPlu
                        strNoc = Mid(strLinea, 37, 8)
                        strHor = Mid(strLinea, 5, 4)
                        strFec = Mid(strLinea, 10, 6)
                        ' The year is built from the first two digits of modAno followed by
                        ' characters 5 and 6 of strFec. The month is characters 1 and 2, and the
                        ' day is characters 3 and 4. The date is then stored as yyyyMMdd in
                        ' strFecG.
                        datFec = DateSerial(Mid(modAno, 1, 2) & Mid(strFec, 5, 2), Mid(strFec, 1, 2), Mid(strFec, 3, 2))
                        strFecG = Format(datFec.Date, "yyyyMMdd")
                        strPos = Mid(strLinea, 17, 2)
                        strCta = Mid(strLinea, 21, 6)
                        strNot = Mid(strLinea, 27, 1)
                        strQty = Mid(strLinea, 29, 1)
                        ' A "." at character 66 means characters 61 to 68 hold a decimal quantity.
                        ' Otherwise, the single digit at character 29 is used. Text that cannot be
                        ' converted becomes 0.
                        If Mid(strLinea, 66, 1) = "." Then
                            Try
                                decCan = Mid(strLinea, 61, 8)
                            Catch ex As Exception
                                decCan = 0
                            End Try
                        Else
                            Try
                                decCan = strQty
                            Catch ex As Exception
                                decCan = 0
                            End Try
                        End If
                        Try
                            decImp = Mid(strLinea, 70, 8)
                        Catch ex As Exception
                            decImp = 0
                        End Try
                    End If
                    ' The snapshot below is taken for V lines too, so strRegiX and the waiter
                    ' fields always describe the latest commission line.
                    strRegiX = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                    strPluX = Mid(strLinea, 31, 5)
                    strPosX = Mid(strLinea, 17, 2)
                    strCtaX = Mid(strLinea, 21, 6)
                    strMroX = Mid(strLinea, 91, 4)
                    strNumEmp = strMroX
                    Leer_NomEmp2()
                    strNomcMroX = strNomEmpC
                    strnomlMroX = strNomEmpL
                    strHorX = Mid(strLinea, 5, 4)
                    strFecX = Mid(strLinea, 10, 6)
                    strNomcPluX = strNocPlu
                    strnomlPluX = strnolPlu
                    decCanX = decCan
                    decImpX = decImp
                    ' The waiter's long name is preferred, and the short name is used only when
                    ' the long name is empty.
                    If Len(strnomlMroX) = 0 Then
                        strNomEmpX = strNomcMroX
                    Else
                        strNomEmpX = strnomlMroX
                    End If
                Else
                    ' Only the line right after a commission line is examined, because bolCms is
                    ' cleared after it whatever the outcome.
                    If bolCms Then
                        strPlu2 = Mid(strLinea, 31, 5)
                        strPlu = strPlu2
                        Select Case Mid(strPlu, 1, 2)
                            ' A partner PLU in category mCatCms1 or mCatCms2 is looked up and
                            ' recorded through Grabar_Cms. Any other category is written to the
                            ' text file only when the commission amount is positive, and
                            ' bolErrorCms then makes Exhibe_PlusNoAsignados open that file.
                            Case mCatCms1, mCatCms2
                                Leer_NolPLu()
                                strNoc2 = strNocPlu
                                strNol2 = strnolPlu
                                Grabar_Cms()
                            Case Else
                                If decImpX > 0 Then
                                    Crear_ArchivoTxt2()
                                    bolErrorCms = True
                                End If
                        End Select
                        bolCms = False
                    End If
                End If
            Next
        Finally
            ' This runs even when a row throws, so the text file handle, the progress bar and all
            ' three connections are always released.
            FileClose(2)
            PBar1.Visible = False
            cnnBDCat.Close()
            cnnBDCat.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
            cnnBDEmp.Close()
            cnnBDEmp.Dispose()
        End Try
    End Sub
#End Region


End Class
