Imports System.Data.SqlClient

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A 64-bit process reads the x86 Program Files folder by name, so ss.dat is looked for in
        ' the same folder that programfiles already gives a 32-bit process. strPF ends without a
        ' separator.
        strPF = Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If
        ' Only a trailing backslash is added here. The ss.dat path below joins strPF, strDirUti
        ' and the file name with nothing in between, so any leading separator has to come from
        ' modPathDirUti.
        strDirUti = modPathDirUti & "\"

        Leer_SsDat()
        modPswSql = mPswSql
        ' Or evaluates both sides. A missing ss.dat or an empty mPswUsr left by Leer_SsDat closes
        ' the form either way.
        If Not System.IO.File.Exists(strPF & strDirUti & "ss.dat") Or mPswUsr = "" Then
            Beep()
            MessageBox.Show("No localizó el archivo ss.dat" & Chr(13) & "Comuniquese a Ejemplo...", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If

        Dim datFecVal As Date
        Try
            ' If mFecVal cannot be converted to a Date, today is used instead, so the date check
            ' below passes.
            datFecVal = mFecVal
        Catch ex As Exception
            datFecVal = Today.Date
        End Try
        ' Stops a clock set back before the stored date. With a stored 15 March and today 10 March
        ' the form closes; today equal to or later than the stored date goes on.
        If Today.Date < datFecVal Then
            Beep()
            MessageBox.Show("La fecha de su computadora es incorrecta..." & Chr(13) & "Comuniquese a Ejemplo...", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If

        Leer_LicenciaTemporal()
        Leer_Licencia_SSkey()
        Leer_StatusActivo()
        ' bolError is tested once, after all three licence reads, so the start stops on the value
        ' they leave between them.
        If bolError Then
            Beep()
            MessageBox.Show("Licencia no autorizada en el servidor de licencias..." & Chr(13) & "Comuniquese a Ejemplo...", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If

        ' Reached only when the file, date and licence checks have all passed. Each failing check
        ' closes the form and exits before this line.
        Iniciar_Configuracion()
    End Sub

    ''' <summary>
    ''' Everything the start sets once the licence checks have passed.
    ''' </summary>
    Private Sub Iniciar_Configuracion()
        Leer_CfgPos()
        Asigna_modCnx()
        ' Val takes the leading number of the text and gives 0 for empty or non-numeric text, so
        ' "12.5" gives 12.5 and a missing setting gives 0 rather than an error.
        decCms1 = Val(mPluCms1)
        decCms2 = Val(mPluCms2)
        modComputername = Environment.MachineName
        ' Four-digit year. Fecha_Venta takes its first two digits as the century of every sales
        ' date.
        modAno = Today.Year.ToString

        ' c:\pos on Windows; under Mono the folder c: of the current one, made absolute so that it
        ' stays right after the import's ChDir(strPathPos).
        strPathPos = System.IO.Path.GetFullPath("c:/pos")
        ' These are bare file names that the import opens inside strPathPos. strPathArchTxt keeps
        ' a trailing separator so ErroresVenta.txt can be appended to it directly.
        strOrder1 = "ventas.que"
        strPosb = "pos-b"
        strPathOrder = strPathPos
        strPathArchTxt = strPathPos & System.IO.Path.DirectorySeparatorChar
        Validar_CarpetaTrf()

        ' An empty server setting falls back to the local default instance.
        If modSvr = "" Then
            modSvrSql = "(local)"
        Else
            modSvrSql = modSvr
        End If
        ' This single BDAvt connection string is used by the import and by every report query run
        ' through Consultar.
        modstrcnnBDAvt = "Data Source=" & modSvrSql & ";User ID=" & modSa & ";Password=" & modPswSql & ";Initial Catalog=BDAvt"

        sbaPrincipal.Panels(0).Text = modClaveLicencia
        sbaPrincipal.Panels(1).Text = modNombreEmpresa
        sbaPrincipal.Panels(2).Text = modSvrSql
        sbaPrincipal.Panels(3).Text = modLicPc
        lblPos.Text = modPos
        lblLoc.Text = modLoc
        ' The box is checked only for exactly "1". It decides whether the sales reports keep
        ' zero-amount lines.
        chkZro.Checked = mExhZro = "1"

        ' The import walks the hidden grids by CurrentRowIndex, which Mono's DataGrid refuses
        ' until the grid has a window handle (a hidden control gets none by itself).
        For Each grd As DataGrid In New DataGrid() {grdCta, grdCdx, grdCdx2}
            ' Reading Handle forces the handle to be created; the string itself is thrown away.
            grd.Handle.ToString()
        Next
    End Sub

    ''' <summary>
    ''' MMDDYY as in the sales file, the century from modAno, to yyyyMMdd.
    ''' </summary>
    Private Function Fecha_Venta(ByVal strF As String) As String
        ' Example with modAno "2024" and strF "031524": year "20" & "24" = 2024, month "03", day
        ' "15", giving "20240315". The century always comes from the current year, and DateSerial
        ' rolls over out-of-range parts, so month 13 becomes January of the next year.
        Return Format(DateSerial(Mid(modAno, 1, 2) & Mid(strF, 5, 2), Mid(strF, 1, 2), Mid(strF, 3, 2)), "yyyyMMdd")
    End Function

    ''' <summary>
    ''' Imports the day: the catalogue from pos-b, then each line of the sales file
    ''' (layouts in the README), then the checks whose errors go to a text file.
    ''' </summary>
    Private Sub Registrar_Venta()
        Dim strTab As String
        Dim intLin As Integer

        ' Each listed table is emptied first, so every import is a full reload. Each DELETE is run
        ' by Actualiza_datos2 through strDatos.
        cnnBDAvt.ConnectionString = modstrcnnBDAvt
        cnnBDAvt.Open()
        For Each strTab In New String() {"AvtOr1", "AvtPlus", "AvtPlu", "AvtAnt", "AvtVod", "AvtSpl", "AvtPlt", _
                "AvtCta", "AvtTrf", "AvtAn0", "AvtAn1", "AvtAn9", "AvtOrd", "AvtEys", "AvtCat", "AvtCpc", _
                "AvtEmpX", "AvtCms", "AvtCmsMro"}
            strAvt = "DELETE FROM " & strTab
            dapAvt.UpdateCommand = New SqlCommand(strAvt, cnnBDAvt)
            strDatos = strAvt
            Actualiza_datos2()
        Next
        cnnBDAvt.Close()

        ' Catalogue: employees, clients and PLUs from pos-b.
        strRegistro = Space(256)
        Alta_Empleados()
        strRegistro = Space(256)
        Actualizar_Empleados()
        Actualizar_Clientes()

        ' strPosb is a bare name, so the current folder must be strPathPos for the Random open to
        ' find it.
        ChDir(strPathPos)
        ' Records have the length of RegPosb2. FileGet reads record intK, counting from 1, until
        ' EOF.
        FileOpen(1, strPosb, OpenMode.Random, , , Len(RegPosb2))
        cnnBDAvt.ConnectionString = modstrcnnBDAvt
        cnnBDAvt.Open()
        intK = 1
        While Not EOF(1)
            FileGet(1, RegPosb2, intK)
            strLinea2 = RegPosb2.Linea2
            ' Only records starting with "11" are PLUs. Their fields sit at fixed positions
            ' (number 3-7, name 23-46, department 83-86), and Alta_AvtPlu and Alta_CatPlu read
            ' them from these shared fields.
            If Mid(strLinea2, 1, 2) = "11" Then
                strNumPlu = Mid(strLinea2, 3, 5)
                strNomPlu = Mid(strLinea2, 23, 24).Trim
                strNcoPlu = Mid(strLinea2, 47, 12).Trim
                decPr1Plu = Val(Mid(strLinea2, 59, 8))
                decPr2Plu = Val(Mid(strLinea2, 67, 8))
                decPr3Plu = Val(Mid(strLinea2, 75, 8))
                strDepto = Mid(strLinea2, 83, 4)
                Alta_AvtPlu()
                Alta_CatPlu()
            End If
            intK += 1
        End While
        FileClose(1)

        ' The sales file, line by line. Opened for Append first, as pos-b is opened Random, so a
        ' sales file that the copy did not bring is an empty one for this and the later reads.
        FileOpen(4, strPathPos & "\" & strOrder1, OpenMode.Append)
        FileClose(4)
        cnnBDCat.ConnectionString = modstrcnnBDAvt
        cnnBDCat.Open()
        ' The file is read in full once, only to count its lines. That count sets the progress
        ' range, and PerformStep below runs once per line.
        intLin = System.IO.File.ReadAllLines(strPathPos & "\" & strOrder1).Length
        intMax = intLin
        Parametros_ProgressBar()
        FileOpen(4, strPathPos & "\" & strOrder1, OpenMode.Input)
        Try
            While Not EOF(4)
                PBar1.PerformStep()
                strLinea = LineInput(4)
                ' The key is character 16 followed by the first four characters, so "A" and "0123"
                ' give "A0123". The raw line is stored under this key before its type is checked,
                ' so lines of every type reach AvtOr1.
                strRcd = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                Grabar_Or1()

                ' These fields are taken from every line before the type test. A type may reuse a
                ' position for something else, as type 2 does from position 21 on.
                strHor = Mid(strLinea, 5, 4)
                strPos = Mid(strLinea, 17, 2)
                strCta = Mid(strLinea, 21, 6)
                strNot = Mid(strLinea, 27, 1)
                strMea = Mid(strLinea, 91, 4)
                strMeo = Mid(strLinea, 95, 4)
                strCt2 = Mid(strLinea, 103, 6)
                strPtr = Mid(strLinea, 117, 5)
                strStaTrf = Mid(strLinea, 122, 1)
                strLoc = modLoc
                decImp = Val(Mid(strLinea, 70, 8))

                ' Character 9 gives the line type. A line with any other value is kept only in
                ' AvtOr1.
                Select Case Mid(strLinea, 9, 1)
                    Case "1" ' Plus
                        strFecG = Fecha_Venta(Mid(strLinea, 10, 6))
                        strQty = Mid(strLinea, 29, 1)
                        strVod = Mid(strLinea, 30, 1)
                        strPlu = Mid(strLinea, 31, 5)
                        strNoc = Mid(strLinea, 37, 8)
                        ' A "." at position 66 marks a decimal quantity at 61-68, so "   1.500"
                        ' gives 1.5. Otherwise the quantity is the single character at 29.
                        If Mid(strLinea, 66, 1) = "." Then
                            decCan = Val(Mid(strLinea, 61, 8))
                        Else
                            decCan = Val(strQty)
                        End If
                        strSpl = Mid(strLinea, 123, 1)
                        strGer = Mid(strLinea, 124, 4)
                        strGtecanc = Mid(strLinea, 128, 4)
                        decDes = Val(Mid(strLinea, 132, 8))
                        decPro = Val(Mid(strLinea, 140, 8))
                        ' The catalogue name is looked up on cnnBDCat, opened above, so that
                        ' Grabar_Registro can store it with the line.
                        Leer_NolPLu()
                        Grabar_Registro()
                        ' Split lines are written again by Grabar_PluSpl, using the shared fields
                        ' as Grabar_Registro left them.
                        If strSpl = "S" Then
                            Grabar_PluSpl()
                        End If
                    Case "0" ' Cuentas
                        strFecG = Fecha_Venta(Mid(strLinea, 10, 6))
                        strCla = Mid(strLinea, 28, 1)
                        strNma = Mid(strLinea, 30, 6)
                        intPer = Val(Mid(strLinea, 37, 2))
                        strCli = Mid(strLinea, 40, 5)
                        strPen = Mid(strLinea, 46, 1)
                        strCaj = Mid(strLinea, 47, 4)
                        strFol = Mid(strLinea, 51, 8)
                        strHco = Mid(strLinea, 61, 4)
                        ' An account row takes its method from positions 95-98, its transfer
                        ' status from 122 and its charge from the amount at 70-77.
                        strMet = strMeo
                        strTrf = strStaTrf
                        decCar = decImp
                        decIva = Val(Mid(strLinea, 123, 8))
                        decCob = Val(Mid(strLinea, 131, 8))
                        decCam = Val(Mid(strLinea, 139, 8))
                        Grabar_Plu0()
                        If strStaTrf = "A" Then
                            Grabar_Plu0t()
                        End If
                    Case "2" ' Entradas y salidas
                        ' For entries and exits, the number comes from positions 91-94 and the
                        ' entry time from 5-8. Both dates go through Fecha_Venta.
                        strNum = strMea
                        strHen = strHor
                        strFenG = Fecha_Venta(Mid(strLinea, 10, 6))
                        strHsa = Mid(strLinea, 21, 4)
                        strFsaG = Fecha_Venta(Mid(strLinea, 25, 6))
                        strHtr = Mid(strLinea, 31, 5)
                        strPue = Mid(strLinea, 37, 8)
                        Grabar_Eys()
                End Select
            End While
        Finally
            ' This runs even when a line throws. It closes the sales file and both connections,
            ' including cnnBDAvt, which was opened before the pos-b loop.
            FileClose(4)
            cnnBDCat.Close()
            cnnBDAvt.Close()
        End Try

        Parametros_ProgressBar()
        Crear_AvtOrd()
        Reg_CtaAbi()

        ' PLUs and employees that pos-b no longer has.
        strArch = strPathArchTxt & "ErroresVenta.txt"
        ' Output mode recreates ErroresVenta.txt on every import. intKont starts at 0, and the
        ' error window opens only if the two checks leave it above zero.
        FileOpen(2, strArch, OpenMode.Output)
        intKont = 0
        intMax = intLin
        Parametros_ProgressBar()
        Verifica_Plus()
        Verifica_Emps()
        FileClose(2)
        If intKont > 0 Then
            Exhibe_Errores()
        End If
    End Sub

End Class
