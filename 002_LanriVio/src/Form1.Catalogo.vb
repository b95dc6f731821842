' Imports point-of-sale data into SQL Server tables: employee and client records from
' fixed-position export files, order lines from a text file, plus single-row catalog and transfer
' inserts built from form-level fields. An import routine changes to strPathPos, opens the file
' and the shared connections, and cuts each qualifying record into fields. It then calls a Leer_
' routine that sets an existence flag, and a Grabar_ routine that chooses UPDATE or INSERT from
' that flag. Every statement is built as text with PreparaStr, copied into strDatos and handed to
' Actualiza_datos2. Leer_ must run for the same key just before Grabar_, and the connections must
' already be open when either runs.
Imports System.Data.SqlClient

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The routines below set ConnectionString on these shared objects, open them, and close and
    ''' dispose them at the end of a run, so the string is assigned again before every Open.
    ''' </summary>
    Private cnnBDImp As New System.Data.SqlClient.SqlConnection
    Private cnnBDCli As New System.Data.SqlClient.SqlConnection

#Region " Variables "

    ''' <summary>
    ''' Adapters here only receive a command object and are disposed after each statement; the SQL
    ''' that is passed on is the text copied into strDatos.
    ''' </summary>
    Dim dapEmp As New System.Data.SqlClient.SqlDataAdapter
    Dim darEmp As System.Data.SqlClient.SqlDataReader
    Dim cmdEmp As System.Data.SqlClient.SqlCommand
    Dim strEmp As String

    Dim dapCli As New System.Data.SqlClient.SqlDataAdapter
    Dim darCli As System.Data.SqlClient.SqlDataReader
    Dim cmdCli As System.Data.SqlClient.SqlCommand
    Dim strCli As String

    Dim dapNomAvt As New System.Data.SqlClient.SqlDataAdapter
    Dim strNomAvt As String

    Dim strPosb As String
    Dim intPer As Integer
    ''' <summary>
    ''' intK has two uses: the employee imports use it as a count of written records starting at 1,
    ''' while Actualizar_Clientes uses it as the 1-based record number for FileGet.
    ''' </summary>
    Dim intK As Integer
    Dim intCve As Integer

    Dim decCar As Decimal
    Dim decIva As Decimal
    Dim decCob As Decimal
    Dim decCam As Decimal

    'Precios de productos
    Dim decPr1Plu As Decimal
    Dim decPr2Plu As Decimal
    Dim decPr3Plu As Decimal

    Dim strCla As String
    Dim strPen As String
    Dim strCaj As String
    Dim strMea As String
    Dim strFol As String
    Dim strLoc As String
    Dim strRcd As String
    Dim strHco As String
    Dim strTrf As String
    Dim strNum As String
    Dim strMeo As String
    Dim strCt2 As String
    Dim strNma As String
    Dim strNumPlu As String
    Dim strNomPlu As String
    Dim strNcoPlu As String
    Dim strNol As String
    Dim strAut As String
    Dim strCve As String
    Dim strStaCat As String
    Dim strStatus As String
    Dim strDom As String
    Dim strCiu As String
    Dim strCol As String
    Dim strPtr1 As String
    Dim strptr2 As String
    Dim strSta As String

    'nuevas variables
    Dim strVacio As String

    Dim bolExisteEmp As Boolean
    Dim bolExisteCli As Boolean
    ''' <summary>
    ''' Len(RegPosb2) sets the record length when the client file is opened in Random mode, so each
    ''' record is read as one POSB2 value.
    ''' </summary>
    Dim RegPosb2 As POSB2

    Dim strRegistro As String
    Dim strPathPos As String
    Dim strOrder1 As String
#End Region

#Region "Procedimientos"

    ''' <summary>
    ''' Adds one item row to AvtCat. strVacio becomes "1" when mPluCmsMro equals strDepto and ""
    ''' otherwise, and Alta_CatPlu uses that value as well. Errors are shown with the item number so
    ''' the failing record can be found.
    ''' </summary>
    Private Sub Alta_AvtPlu()
        Try
            If mPluCmsMro = strDepto Then
                strVacio = "1"
            Else
                strVacio = ""
            End If
        Catch ex As Exception
        End Try

        Try
            ' INSERT without a column list fills columns in table order, so these eight values
            ' must stay in the order of AvtCat's columns, with strDepto last.
            strAvt = "INSERT INTO AvtCat VALUES (" & PreparaStr(strNumPlu) & "," & _
                PreparaStr(strNomPlu) & "," & PreparaStr(strNcoPlu) & "," & _
                PreparaStr(decPr1Plu) & "," & PreparaStr(decPr2Plu) & "," & _
                PreparaStr(decPr3Plu) & "," & PreparaStr(strVacio) & "," & _
                PreparaStr(strDepto) & ")"
            ' Assigning InsertCommand does not execute it here; the text is passed on through
            ' strDatos to Actualiza_datos2.
            dapAvt.InsertCommand = New SqlCommand(strAvt, cnnBDAvt)
            strDatos = strAvt
            Actualiza_datos2()

        Catch ex As Exception
            MessageBox.Show(ex.Message & "   strNumPlu:" & strNumPlu)
        Finally
            dapAvt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the same item to AvtCpc with seven values and no department. strVacio is not set
    ''' here, so it carries whatever was last assigned, for example by a preceding Alta_AvtPlu.
    ''' </summary>
    Private Sub Alta_CatPlu()
        Try
            strAvt = "INSERT INTO AvtCpc VALUES (" & PreparaStr(strNumPlu) & "," & _
                PreparaStr(strNomPlu) & "," & PreparaStr(strNcoPlu) & "," & _
                PreparaStr(decPr1Plu) & "," & PreparaStr(decPr2Plu) & "," & _
                PreparaStr(decPr3Plu) & "," & PreparaStr(strVacio) & ")"
            dapAvt.InsertCommand = New SqlCommand(strAvt, cnnBDAvt)
            strDatos = strAvt
            Actualiza_datos2()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            dapAvt.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Registers employee keys from the binary export file into AvtEmpX. A record is used when it
    ''' starts with "19" and has "0002" at zero-based offsets 18–21. Its key is at offsets 2–5, the
    ''' long name at 22–45 and the short name at 46–57. strStaCat "1" makes Leer_Emp and Grabar_Emp
    ''' work on AvtEmpX, which only receives new keys.
    ''' </summary>
    Private Sub Alta_Empleados()
        ' ChDir changes the process-wide current directory so that strPosb is opened relative to
        ' strPathPos.
        ChDir(strPathPos)
        ' In binary mode FileGet into a String reads as many characters as strRegistro currently
        ' holds, so that length sets the record size read each time.
        FileOpen(1, strPosb, OpenMode.Binary)
        intK = 1

        cnnBDEmp.ConnectionString = modstrcnnBDAvt
        cnnBDEmp.Open()

        cnnBDAvt.ConnectionString = modstrcnnBDAvt
        cnnBDAvt.Open()

        ' There is no Catch: a record too short for Substring throws, ending the loop, and the
        ' Finally closes both connections and the file before the exception leaves this routine.
        Try
            While Not EOF(1)

                FileGet(1, strRegistro)
                If strRegistro.Substring(0, 2) = "19" Then     'AV000192002990    NOMBRE DE EMPLEADO
                    strRcd = strRegistro.Substring(18, 4).ToString
                    If strRcd = "0002" Then
                        strNum = strRegistro.Substring(2, 4).ToString
                        strNol = strRegistro.Substring(22, 24).ToString
                        strNol = EliminaComillas(strNol)
                        strNoc = strRegistro.Substring(46, 12).ToString
                        strNoc = EliminaComillas(strNoc)

                        strAut = "0"

                        ' All-blank names are stored as empty strings rather than as padding.
                        If Len(strNol.Trim) = 0 Then strNol = ""
                        If Len(strNoc.Trim) = 0 Then strNoc = ""

                        strCve = strNum
                        strStaCat = "1"
                        ' The lookup runs before the key range check, so rejected keys are still
                        ' queried.
                        Leer_Emp()
                        ' This is a string comparison on four characters: "0000" fails and "0042"
                        ' passes. For all-digit keys it matches the numeric range 1–9999.
                        If strCve >= "0001" And strCve <= "9999" Then
                            Grabar_Emp()
                            intK += 1
                        End If
                    End If
                End If
            End While
        Finally
            cnnBDEmp.Close()
            cnnBDEmp.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
            FileClose(1)
        End Try

    End Sub

    ''' <summary>
    ''' Sets bolExisteEmp when a row with key strCve exists, in AvtEmp for strStaCat "0" or in
    ''' AvtEmpX for "1"; any other value reuses whatever query text strEmp last held. cnnBDEmp must
    ''' already be open.
    ''' </summary>
    Private Sub Leer_Emp()

        Try
            bolExisteEmp = False
            Select Case strStaCat
                Case "0"
                    strEmp = "SELECT * FROM AvtEmp WHERE AvtEmp_Cve = " & PreparaStr(strCve)
                Case "1"
                    strEmp = "SELECT * FROM AvtEmpX WHERE AvtEmpX_Cve = " & PreparaStr(strCve)
            End Select

            cmdEmp = New SqlCommand(strEmp, cnnBDEmp)
            dapEmp.SelectCommand = New SqlCommand(strEmp, cnnBDEmp)

            darEmp = cmdEmp.ExecuteReader

            ' HasRows alone decides the flag; the Read branch sets the same value.
            If (darEmp.HasRows) Then
                If darEmp.Read() Then
                    bolExisteEmp = True
                End If
                bolExisteEmp = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdEmp.Dispose()
            dapEmp.Dispose()
            ' Closing the reader frees cnnBDEmp, which allows one open reader at a time unless
            ' multiple active result sets are enabled, so later commands on that connection can
            ' run.
            If Not darEmp Is Nothing Then darEmp.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the name for mNumTar in AvtEmp, opening and closing cnnBDEmp itself. It must not be
    ''' called while an import holds that connection open, because Open on an already open
    ''' connection throws. mNomTar stays "" when the key is missing.
    ''' </summary>
    Private Sub Leer_NomEmp()

        Try
            mNomTar = ""
            bolExisteEmp = False
            cnnBDEmp.ConnectionString = modstrcnnBDAvt
            cnnBDEmp.Open()

            strEmp = "SELECT * FROM AvtEmp WHERE AvtEmp_Cve = " & PreparaStr(mNumTar)

            cmdEmp = New SqlCommand(strEmp, cnnBDEmp)
            dapEmp.SelectCommand = New SqlCommand(strEmp, cnnBDEmp)

            darEmp = cmdEmp.ExecuteReader

            If (darEmp.HasRows) Then
                If darEmp.Read() Then
                    Try
                        ' Column 1 is the long name, matching the INSERT order in Grabar_Emp (key,
                        ' long name, short name, strAut). A NULL or non-string value leaves the
                        ' name empty.
                        mNomTar = darEmp.GetString(1).Trim
                    Catch ex As Exception
                        mNomTar = ""
                    End Try
                    bolExisteEmp = True
                End If
                bolExisteEmp = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdEmp.Dispose()
            dapEmp.Dispose()
            If Not darEmp Is Nothing Then darEmp.Close()
            cnnBDEmp.Close()
            cnnBDEmp.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Same lookup for strNumEmp, filling both the long name (column 1) and the short name (column
    ''' 2). Unlike Leer_NomEmp, it expects cnnBDEmp to be open already and leaves it open.
    ''' </summary>
    Private Sub Leer_NomEmp2()

        Try
            strNomEmpC = ""
            strNomEmpL = ""
            bolExisteEmp = False
            strEmp = "SELECT * FROM AvtEmp WHERE AvtEmp_Cve = " & PreparaStr(strNumEmp)

            cmdEmp = New SqlCommand(strEmp, cnnBDEmp)
            dapEmp.SelectCommand = New SqlCommand(strEmp, cnnBDEmp)

            darEmp = cmdEmp.ExecuteReader

            If (darEmp.HasRows) Then
                If darEmp.Read() Then
                    Try
                        strNomEmpL = darEmp.GetString(1).Trim
                    Catch ex As Exception
                        strNomEmpL = ""
                    End Try
                    Try
                        strNomEmpC = darEmp.GetString(2).Trim
                    Catch ex As Exception
                        strNomEmpC = ""
                    End Try
                    bolExisteEmp = True
                End If
                bolExisteEmp = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdEmp.Dispose()
            dapEmp.Dispose()
            If Not darEmp Is Nothing Then darEmp.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Writes the employee parsed last, using the flag that Leer_Emp set for the same strCve and
    ''' strStaCat. For "0", an existing AvtEmp row gets both names updated and its fourth column
    ''' left as is, while a new row gets the names and strAut. For "1", only missing keys are
    ''' inserted into AvtEmpX, and existing ones are untouched.
    ''' </summary>
    Private Sub Grabar_Emp()

        Select Case strStaCat
            Case "0"
                Try
                    If bolExisteEmp Then
                        strEmp = "UPDATE AvtEmp SET AvtEmp_Nol = " & _
                        PreparaStr(strNol.Trim) & " ,AvtEmp_Noc = " & _
                        PreparaStr(strNoc.Trim) & " WHERE AvtEmp_Cve = " & _
                        PreparaStr(strCve)
                        dapEmp.UpdateCommand = New SqlCommand(strEmp, cnnBDEmp)
                        strDatos = strEmp
                        Actualiza_datos2()
                    Else
                        strEmp = "INSERT INTO AvtEmp VALUES (" & _
                            PreparaStr(strCve) & "," & _
                            PreparaStr(strNol.Trim) & "," & _
                            PreparaStr(strNoc.Trim) & "," & _
                            PreparaStr(strAut) & ")"
                        dapEmp.InsertCommand = New SqlCommand(strEmp, cnnBDEmp)
                        strDatos = strEmp
                        Actualiza_datos2()
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Finally
                    dapEmp.Dispose()
                End Try

            Case "1"
                Try
                    If Not bolExisteEmp Then
                        strEmp = "INSERT INTO AvtEmpX VALUES (" & PreparaStr(strCve) & ")"
                        dapEmp.InsertCommand = New SqlCommand(strEmp, cnnBDEmp)
                        strDatos = strEmp
                        Actualiza_datos2()
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Finally
                    dapEmp.Dispose()
                End Try

        End Select

    End Sub

    ''' <summary>
    ''' Uses the same record parsing as Alta_Empleados, but strStaCat "0" sends the names into
    ''' AvtEmp, updating existing employees and inserting new ones.
    ''' </summary>
    Private Sub Actualizar_Empleados()
        ChDir(strPathPos)
        FileOpen(1, strPosb, OpenMode.Binary)
        intK = 1

        cnnBDEmp.ConnectionString = modstrcnnBDAvt
        cnnBDEmp.Open()

        cnnBDAvt.ConnectionString = modstrcnnBDAvt
        cnnBDAvt.Open()

        Try
            While Not EOF(1)

                FileGet(1, strRegistro)
                If strRegistro.Substring(0, 2) = "19" Then     'AV000192002990    NOMBRE DE EMPLEADO
                    strRcd = strRegistro.Substring(18, 4).ToString
                    If strRcd = "0002" Then
                        strNum = strRegistro.Substring(2, 4).ToString
                        strNol = strRegistro.Substring(22, 24).ToString
                        strNol = EliminaComillas(strNol)
                        strNoc = strRegistro.Substring(46, 12).ToString
                        strNoc = EliminaComillas(strNoc)

                        strAut = "0"

                        If Len(strNol.Trim) = 0 Then strNol = ""
                        If Len(strNoc.Trim) = 0 Then strNoc = ""

                        strCve = strNum
                        strStaCat = "0"
                        Leer_Emp()
                        If strCve >= "0001" And strCve <= "9999" Then
                            Grabar_Emp()
                            intK += 1
                        End If
                    End If
                End If
            End While
        Finally
            cnnBDEmp.Close()
            cnnBDEmp.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
            FileClose(1)
        End Try

    End Sub


    ''' <summary>
    ''' Loads client records from the export file as fixed-size POSB2 records. Only lines starting
    ''' with "16" with a blank status character at position 22 are used. The 1-based Mid positions
    ''' are: key 3–7, strNol 23–46, strDom 47–70, strCol 71–94, strCiu 95–118.
    ''' </summary>
    Private Sub Actualizar_Clientes()

        ChDir(strPathPos)
        FileOpen(1, strPosb, OpenMode.Random, , , Len(RegPosb2))
        intK = 1
        cnnBDCli.ConnectionString = modstrcnnBDAvt
        cnnBDCli.Open()

        cnnBDAvt.ConnectionString = modstrcnnBDAvt
        cnnBDAvt.Open()

        ' intK advances after every record, client or not, so FileGet always reads the next record
        ' number in sequence.
        While Not EOF(1)

            FileGet(1, RegPosb2, intK)
            strLinea2 = RegPosb2.Linea2
            If Mid(strLinea2, 1, 2) = "16" Then 'Cliente

                strCve = Mid(strLinea2, 3, 5)
                strNol = Mid(strLinea2, 23, 24).Trim
                strNol = EliminaComillas(strNol)
                strDom = Mid(strLinea2, 47, 24).Trim
                strDom = EliminaComillas(strDom)
                strCol = Mid(strLinea2, 71, 24).Trim
                strCol = EliminaComillas(strCol)
                strCiu = Mid(strLinea2, 95, 24).Trim
                strCiu = EliminaComillas(strCiu)
                strStatus = Mid(strLinea2, 22, 1).Trim

                If strStatus = "" Then
                    Try
                        ' Implicit conversion checks the key: "00123" gives 123 and is loaded,
                        ' while "ABCDE" fails and becomes 0. Zero keys such as "00000" are skipped
                        ' too. The SQL still uses strCve with its leading zeros.
                        intCve = strCve
                    Catch ex As Exception
                        intCve = 0
                    End Try
                    If intCve > 0 Then
                        Leer_Cli()
                        Grabar_Cli()
                    End If
                End If
            End If
            intK += 1
        End While
        cnnBDCli.Close()
        cnnBDCli.Dispose()
        cnnBDAvt.Close()
        cnnBDAvt.Dispose()
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Same existence check as Leer_Emp, on AvtCli through cnnBDCli, which must already be open.
    ''' </summary>
    Private Sub Leer_Cli()
        Try
            bolExisteCli = False
            strCli = "SELECT * FROM AvtCli WHERE AvtCli_Cve = " & PreparaStr(strCve)

            cmdCli = New SqlCommand(strCli, cnnBDCli)
            dapCli.SelectCommand = New SqlCommand(strCli, cnnBDCli)

            darCli = cmdCli.ExecuteReader

            If (darCli.HasRows) Then
                If darCli.Read() Then
                    bolExisteCli = True
                End If
                bolExisteCli = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCli.Dispose()
            dapCli.Dispose()
            If Not darCli Is Nothing Then darCli.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Updates the four text fields of an existing client, or inserts a new row in the order key,
    ''' strNol, strDom, strCol, strCiu. It depends on bolExisteCli from the Leer_Cli call for the
    ''' same strCve.
    ''' </summary>
    Private Sub Grabar_Cli()

        Try
            If bolExisteCli Then
                strCli = "UPDATE AvtCli SET AvtCli_Nol = " & _
                    PreparaStr(strNol.Trim) & " ,AvtCli_Dom = " & _
                    PreparaStr(strDom.Trim) & " ,AvtCli_Col = " & _
                    PreparaStr(strCol.Trim) & " ,AvtCli_Ciu = " & _
                    PreparaStr(strCiu.Trim) & " WHERE AvtCli_Cve = " & _
                    PreparaStr(strCve)
                dapCli.UpdateCommand = New SqlCommand(strCli, cnnBDCli)
                strDatos = strCli
                Actualiza_datos2()
            Else
                strCli = "INSERT INTO AvtCli VALUES (" & _
                    PreparaStr(strCve) & "," & _
                    PreparaStr(strNol.Trim) & "," & _
                    PreparaStr(strDom.Trim) & "," & _
                    PreparaStr(strCol.Trim) & "," & _
                    PreparaStr(strCiu.Trim) & ")"
                dapCli.InsertCommand = New SqlCommand(strCli, cnnBDCli)
                strDatos = strCli
                Actualiza_datos2()
            End If
        Catch ex2 As Exception
            MessageBox.Show(ex2.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCli.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Loads order lines from the text file strOrder1 in strPathPos. Each line read advances PBar1
    ''' by one step and is counted in intI; only lines whose character 9 is "1" are saved, and the
    ''' others are skipped.
    ''' </summary>
    Private Sub Crear_AvtOrd()

        cnnBDAvt.ConnectionString = modstrcnnBDAvt
        cnnBDAvt.Open()

        cnnBDImp.ConnectionString = modstrcnnBDAvt
        cnnBDImp.Open()

        ChDir(strPathPos)

        FileOpen(5, strPathPos & "\" & strOrder1, OpenMode.Input)
        Try
            intI = 0
            While Not EOF(5)
                PBar1.PerformStep()
                strLinea = LineInput(5)
                intI += 1

                Select Case Mid(strLinea, 9, 1)
                    Case "1" ' Plus
                        ' The record key joins character 16 with characters 1–4; for example, a
                        ' line starting "0123" with "B" at position 16 gives "B0123".
                        strRcd = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                        strPtr1 = Mid(strLinea, 112, 5)
                        strptr2 = Mid(strLinea, 117, 5)
                        strSta = Mid(strLinea, 122, 1)

                        strMea = Mid(strLinea, 91, 4)
                        strMeo = Mid(strLinea, 95, 4)

                        strCta = Mid(strLinea, 21, 6)
                        strCt2 = Mid(strLinea, 103, 6)

                        Try
                            ' Characters 70–77 go to Decimal by implicit conversion under the
                            ' current culture; text that does not convert stores 0 instead of
                            ' dropping the line.
                            decImp = Mid(strLinea, 70, 8)
                        Catch ex As Exception
                            decImp = 0
                        End Try

                        Grabar_AvtOrd()
                End Select
            End While
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            FileClose(5)
        End Try

        cnnBDImp.Close()
        cnnBDImp.Dispose()

        cnnBDAvt.Close()
        cnnBDAvt.Dispose()

    End Sub

    ''' <summary>
    ''' Inserts one AvtOrd row from the fields Crear_AvtOrd just set. The values follow the table's
    ''' column order: strRcd, strMea, strMeo, strCt2, strCta, decImp, strPtr1, strptr2, strSta, with
    ''' strCt2 ahead of strCta.
    ''' </summary>
    Private Sub Grabar_AvtOrd()
        Try
            strNomAvt = "INSERT INTO AvtOrd VALUES (" & PreparaStr(strRcd) & "," & _
                PreparaStr(strMea) & "," & PreparaStr(strMeo) & "," & _
                PreparaStr(strCt2) & "," & PreparaStr(strCta) & "," & PreparaStr(decImp) & "," & _
                PreparaStr(strPtr1) & "," & PreparaStr(strptr2) & "," & PreparaStr(strSta) & ")"

            dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)
            strDatos = strNomAvt
            Actualiza_datos2()

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            dapNomAvt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one AvtTrf row with 25 values taken straight from form-level fields, which must all
    ''' be filled before the call; nothing is parsed or checked here. As with the other inserts, the
    ''' value order must match the table's columns.
    ''' </summary>
    Private Sub Grabar_Plu0t()
        Try
            strNomAvt = "INSERT INTO AvtTrf VALUES (" & PreparaStr(strHor) & "," & _
                PreparaStr(strFecG) & "," & PreparaStr(strPos) & "," & _
                PreparaStr(strCta) & "," & _
                PreparaStr(strNot) & "," & PreparaStr(intPer) & "," & _
                PreparaStr(strNma) & "," & _
                PreparaStr(strMea) & "," & PreparaStr(strMeo) & "," & _
                PreparaStr(strCla) & "," & PreparaStr(decCar) & "," & PreparaStr(decIva) & "," & _
                PreparaStr(decCob) & "," & PreparaStr(decCam) & "," & PreparaStr(strCli) & "," & _
                PreparaStr(strPen) & "," & _
                PreparaStr(strCaj) & "," & _
                PreparaStr(strFol) & "," & PreparaStr(strLoc) & "," & PreparaStr(strHco) & "," & _
                PreparaStr(strRcd) & "," & _
                PreparaStr(strPtr) & "," & PreparaStr(strTrf) & "," _
                 & PreparaStr(strCt2) & "," & PreparaStr(decImp) & ")"

            dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)
            strDatos = strNomAvt
            Actualiza_datos2()

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            dapNomAvt.Dispose()
        End Try
    End Sub

#End Region


End Class
