Imports System.Runtime.InteropServices
Imports System.Data.Sql
Imports System.Data.SqlClient
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Second connection, used only by Cargar_Grid2, which sets its connection string, opens it and
    ''' closes and disposes it again on every call.
    ''' </summary>
    Private cnnBDAvt2 As New System.Data.SqlClient.SqlConnection

    ''' <summary>
    ''' Adapter, DataSet, command and table used by Cargar_Grid; datCdx and davCdx are rebuilt from
    ''' the query in strCdx on each load.
    ''' </summary>
    Dim dapCdx As New SqlDataAdapter 'Para tomar los datos de la instruccion Select
    Dim dasCdx As DataSet 'Para almacenar los datos a que haga referencia la consulta de cadComLisCar
    Dim cmdCdx As New SqlCommand 'Este objeto se utiliza para la ejecucion de la instruccion Select 
    Dim datCdx As DataTable

    ''' <summary>
    ''' Same set as above for Cargar_Grid2, which runs strCdx2 and binds the result to grdCdx2.
    ''' </summary>
    Dim dapCdx2 As New SqlDataAdapter 'Para tomar los datos de la instruccion Select
    Dim dasCdx2 As DataSet 'Para almacenar los datos a que haga referencia la consulta de cadComLisCar
    Dim cmdCdx2 As New SqlCommand 'Este objeto se utiliza para la ejecucion de la instruccion Select 
    Dim datCdx2 As DataTable

    '   Registros


    Dim strLinea2 As String

    ''' <summary>
    ''' Department filter read by Grabar_CmsMro: the value "9999" turns off the department and
    ''' hour-window check, so the commission is kept as computed.
    ''' </summary>
    Dim strDepto As String

    '
    '
    Dim strTip As String
    '
    '
    '
    Dim strCanX As String
    ''' <summary>
    ''' strCanX and strImpX hold quantity and amount as right-aligned 8-character text for the
    ''' report line.
    ''' </summary>
    Dim strImpX As String
    '
    '


    Private Sub Crear_ArchivoTxt2()

        ' The two header lines go out only when bolErrorCms is False. Every Print and PrintLine
        ' here writes to file number 2, which must already be open.
        If bolErrorCms = False Then
            ' The header names the sale date currently shown in lblFecVta.
            strLinea2 = "PLUS A LOS QUE NO SE LES ASIGNO COMISIONISTA.  " & _
                        "VENTA DEL " & lblFecVta.Text & "  "
            Try
                Print(2, strLinea2)
            Catch ex1 As Exception
                MessageBox.Show(ex1.Message.ToString)
            End Try
            PrintLine(2)
            strLinea2 = "   "    'SALTO DE LINEA 
            Try
                Print(2, strLinea2)
            Catch ex1 As Exception
                MessageBox.Show(ex1.Message.ToString)
            End Try
            PrintLine(2)
        End If

        strLinea2 = ""
        Try
            ' Fixed columns: register zero-padded to 5, so "42" becomes "00042". A value longer
            ' than its width makes StrDup's count negative, which throws, and the outer empty
            ' Catch then drops the whole line without writing it.
            strLinea2 = strLinea2 & StrDup(5 - Len(strRegiX.Trim), "0") & strRegiX.Trim & "  "
            ' Hour is left-aligned in 4 characters and account in 6; the PLU is right-aligned in
            ' 5, and LSet pads or cuts the product name to exactly 24.
            strLinea2 = strLinea2 & strHorX.Trim & StrDup(4 - Len(strHorX.Trim), " ") & "  "
            strLinea2 = strLinea2 & strCtaX.Trim & StrDup(6 - Len(strCtaX.Trim), " ") & "  "
            strLinea2 = strLinea2 & StrDup(5 - Len(strPluX.Trim), " ") & strPluX.Trim & "  "
            strLinea2 = strLinea2 & LSet(strnomlPluX.Trim, 24) & "  "
            '
            strCanX = Format(decCanX, "##0.00").ToString
            strCanX = StrDup(8 - Len(strCanX.Trim), " ") & strCanX.Trim & "  "
            strLinea2 = strLinea2 & strCanX & " "
            strImpX = Format(decImpX, "##0.00").ToString
            strImpX = StrDup(8 - Len(strImpX.Trim), " ") & strImpX.Trim
            strLinea2 = strLinea2 & strImpX & "  "

            ' Waiter number is zero-padded to 4 and the employee name is fixed at 30 characters by
            ' LSet.
            strLinea2 = strLinea2 & StrDup(4 - Len(strMroX.Trim), "0") & strMroX.Trim & "  "
            strLinea2 = strLinea2 & LSet(strNomEmpX.Trim, 30)

            Try
                Print(2, strLinea2)
            Catch ex1 As Exception
                MessageBox.Show(ex1.Message.ToString)
            End Try
            PrintLine(2)        'SALTO DE LINEA 
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Grabar_Cms()

        ' Rows with zero or negative commission are never inserted into AvtCms.
        If decCms <= 0 Then Exit Sub

        '
        Try
            ' Fourteen values in the column order of AvtCms, built as text through PreparaStr.
            strAvt = "INSERT INTO AvtCms VALUES (" & _
                    PreparaStr(strPlu1) & "," & _
                    PreparaStr(strNoc1) & "," & _
                    PreparaStr(strNol1) & "," & _
                    PreparaStr(strPlu2) & "," & _
                    PreparaStr(strNoc2) & "," & _
                    PreparaStr(strNol2) & "," & _
                    PreparaStr(decCan) & "," & _
                    PreparaStr(decImp) & "," & _
                    PreparaStr(decCms) & "," & _
                    PreparaStr(strCta) & "," & _
                    PreparaStr(strPos) & "," & _
                    PreparaStr(strFecG) & "," & _
                    PreparaStr(strHor) & "," & _
                    PreparaStr(strNot) & ")"
            dapAvt.InsertCommand = New System.Data.SqlClient.SqlCommand(strAvt, cnnBDAvt)
            ' strDatos gets the same SQL text before Actualiza_datos2 runs, so both carry the
            ' insert.
            strDatos = strAvt
            Call Actualiza_datos2()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' The adapter is disposed after every insert, whether it succeeded or failed.
            dapAvt.Dispose()
        End Try
    End Sub



    Private Sub Registrar_Comisiones_Mesero()
        'aqui buscar los registros a procesar

        strCdx = "SELECT AvtOr1_Rcd AS aRcd, AvtOr1_Lin AS aLin FROM AvtOr1"
        ' Cargar_Grid opens and then closes and disposes cnnBDAvt itself, so it must finish before
        ' the connections below are opened for the loop.
        Call Cargar_Grid()
        ' With no rows the sub leaves before opening any connection, so there is nothing to close.
        If davCdx.Count <= 0 Then Exit Sub

        'Aqui pongo la conexion para la clase mesero
        cnnBDCat.ConnectionString = modstrcnnBDAvt
        ' cnnBDCat, cnnBDAvt and cnnBDEmp all use the same connection string and stay open for the
        ' whole loop; the Finally below closes them.
        cnnBDCat.Open()

        cnnBDAvt.ConnectionString = modstrcnnBDAvt
        cnnBDAvt.Open()

        bolCms = False

        cnnBDEmp.ConnectionString = modstrcnnBDAvt
        cnnBDEmp.Open()
        ' intMax takes the row count before the progress bar is set up.
        intMax = davCdx.Count


        '       Activar el PBar1
        Call Parametros_ProgressBar()
        '

        Try
            For intI = 0 To davCdx.Count - 1
                PBar1.PerformStep()
                'SI QUIERO DESPLEGAR EL grdCdx
                grdCdx.CurrentRowIndex = intI ' 

                Try
                    ' The row is read through the grid's current index. A failed read gives "",
                    ' which then fails the position-9 test and is skipped.
                    strLinea = davCdx(grdCdx.CurrentRowIndex).Item("aLin")
                Catch ex As Exception
                    strLinea = ""
                End Try

                ' Lines flagged "V" at position 30 are skipped, and so is any line without "1" at
                ' position 9.
                If Mid(strLinea, 30, 1) = "V" Then Continue For
                If Mid(strLinea, 9, 1) <> "1" Then Continue For


                '
                'Ordenar los datos.
                strPlu1 = Mid(strLinea, 31, 5)
                ' strPlu is the shared input of Leer_NolPLu; its results feed the commission
                ' (decPreTem) and the short and long product names.
                strPlu = strPlu1
                Call Leer_NolPLu()
                decCms = decPreTem
                strNoc1 = strNocPlu     '1029
                strNol1 = strnolPlu     'ROMPOPE 1 LT
                strNoc = Mid(strLinea, 37, 8)   '' DIVERSOS
                strHor = Mid(strLinea, 5, 4)
                ' The date is MMDDYY starting at position 10. With strFec "031524" and modAno
                ' "2024", the year is "20" & "24", so strFecG becomes "20240315".
                strFec = Mid(strLinea, 10, 6)
                datFec = DateSerial(Mid(modAno, 1, 2) & Mid(strFec, 5, 2), _
                        Mid(strFec, 1, 2), Mid(strFec, 3, 2))
                strFecG = Format(datFec.Date, "yyyyMMdd")
                strPos = Mid(strLinea, 17, 2)
                ''Otras cosas.
                strCta = Mid(strLinea, 21, 6)
                strNot = Mid(strLinea, 27, 1)
                ' Quantity comes from the 8-character field at 61 when position 66 holds a decimal
                ' point; otherwise it is the single digit at 29. A failed conversion gives 0.
                strQty = Mid(strLinea, 29, 1)
                If Mid(strLinea, 66, 1) = "." Then
                    Try
                        decCan = Mid(strLinea, 61, 8)
                    Catch ex1 As Exception
                        decCan = 0
                    End Try
                Else
                    Try
                        decCan = strQty
                    Catch ex1 As Exception
                        decCan = 0
                    End Try
                End If
                Try
                    ' Amount is the 8 characters starting at position 70; text that won't convert
                    ' becomes 0.
                    decImp = Mid(strLinea, 70, 8)
                Catch ex As Exception
                    decImp = 0
                End Try

                If strTip = "1" Then
                    decBon = decImp
                Else
                    decBon = 0
                End If

                ' Waiter number, 4 characters at position 91, is passed through strPlu and
                ' strNumEmp to Leer_NomEmp2, which overwrites the PLU value set earlier.
                strPlu2 = Mid(strLinea, 91, 4)
                strPlu = strPlu2
                strNumEmp = strPlu
                Call Leer_NomEmp2()
                strNoc2 = strNomEmpC
                strNol2 = strNomEmpL
                strPtr = Mid(strLinea, 117, 5)


                ' Grabar_CmsMro reads every form-level field set above, so all of them must be
                ' filled before this call.
                Call Grabar_CmsMro()

            Next intI

        Finally
            PBar1.Visible = False
            cnnBDCat.Close()
            cnnBDCat.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
            cnnBDEmp.Close()
            cnnBDEmp.Dispose()
        End Try

    End Sub

    Private Sub Grabar_CmsMro()
        '
        If Mid(strPlu1, 1, 1) = "9" Then Exit Sub
        If decBon = 0 And decImp = 0 Then Exit Sub

        If strTab3 = "1" Then
            ' With strTab3 "1" the per-unit commission is multiplied by quantity: 2.50 per unit
            ' times 4 units gives 10.00.
            decCms = decCan * decCms

            'aumentar condicion dependiendo de lo que traiga el campo cms_mro
            If strDepto <> "9999" Then
                ' A department other than mPluCmsMro sets the commission to 0, but the row is
                ' still inserted.
                If mPluCmsMro = strDepto Then
                    ' Hours are compared as strings, so fixed 4-digit values order like times. An
                    ' end before the start means the window crosses midnight: with 2200 to 0200,
                    ' "2330" and "0100" keep the commission while "1500" zeroes it.
                    If strHor2 < strHor1 Then
                        If strHor >= strHor1 And strHor >= strHor2 Or _
                                strHor <= strHor1 And strHor <= strHor2 Then
                        Else
                            decCms = 0
                        End If
                    Else
                        ' A normal window includes both ends: with 1200 to 1600, "1430" and "1600"
                        ' keep the commission.
                        If strHor >= strHor1 And strHor <= strHor2 Then
                        Else
                            decCms = 0
                        End If
                    End If
                Else
                    decCms = 0
                End If
            End If

        End If
        '
        Try
            ' Same fields as AvtCms plus the bonus and strPtr, 16 values in all, and this insert
            ' also runs when the commission is 0.
            strAvt = "INSERT INTO AvtCmsMro VALUES (" & _
                    PreparaStr(strPlu1) & "," & _
                    PreparaStr(strNoc1) & "," & _
                    PreparaStr(strNol1) & "," & _
                    PreparaStr(strPlu2) & "," & _
                    PreparaStr(strNoc2) & "," & _
                    PreparaStr(strNol2) & "," & _
                    PreparaStr(decCan) & "," & _
                    PreparaStr(decImp) & "," & _
                    PreparaStr(decCms) & "," & _
                    PreparaStr(strCta) & "," & _
                    PreparaStr(strPos) & "," & _
                    PreparaStr(strFecG) & "," & _
                    PreparaStr(strHor) & "," & _
                    PreparaStr(strNot) & "," & _
                    PreparaStr(decBon) & "," & _
                    PreparaStr(strPtr) & ")"
            dapAvt.InsertCommand = New System.Data.SqlClient.SqlCommand(strAvt, cnnBDAvt)
            strDatos = strAvt
            Call Actualiza_datos2()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            dapAvt.Dispose()
        End Try
    End Sub

    Private Sub Cargar_Grid()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            ' Runs the query in strCdx into table "tabCdx" and binds its default view to grdCdx
            ' through davCdx.
            dapCdx.SelectCommand = New System.Data.SqlClient.SqlCommand(strCdx, cnnBDAvt)
            Me.dasCdx = New DataSet
            Me.dapCdx.Fill(dasCdx, "tabCdx")
            datCdx = Me.dasCdx.Tables("tabCdx")
            If IsNothing(dasCdx) = False Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tabCdx").DefaultView
                grdCdx.DataSource = davCdx
                ' By Count: Mono's grid gives an empty list row 0, and moving there adds a blank row.
                If davCdx.Count > 0 Then
                    ' Moves the grid to the last row and selects it.
                    grdCdx.CurrentRowIndex = davCdx.Count - 1
                    grdCdx.Select(grdCdx.CurrentRowIndex)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Error al exhibir grid: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Closes and disposes cnnBDAvt on every call, so any caller that needs it afterward
            ' has to open it again.
            cmdCdx.Dispose()
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub

    Private Sub Cargar_Grid2()
        Try
            cnnBDAvt2.ConnectionString = modstrcnnBDAvt
            cnnBDAvt2.Open()
            dapCdx2.SelectCommand = New System.Data.SqlClient.SqlCommand(strCdx2, cnnBDAvt2)
            Me.dasCdx2 = New DataSet
            Me.dapCdx2.Fill(dasCdx2, "tabCdx2")
            datCdx2 = Me.dasCdx2.Tables("tabCdx2")
            If IsNothing(dasCdx2) = False Then
                davCdx2 = New DataView
                davCdx2 = dasCdx2.Tables("tabCdx2").DefaultView
                grdCdx2.DataSource = davCdx2
                '
                If grdCdx2.CurrentRowIndex <> -1 Then
                    grdCdx2.CurrentRowIndex = davCdx2.Count - 1
                    grdCdx2.Select(grdCdx2.CurrentRowIndex)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Error al exhibir grid: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdCdx2.Dispose()
            dapCdx2.Dispose()
            dasCdx2.Dispose()
            cnnBDAvt2.Close()
            cnnBDAvt2.Dispose()
        End Try
    End Sub

    Private Sub Instalar_Venta()

        ' The labels, mMsg and strMsgAnt all take the current date and time before processing
        ' starts.
        lblFecVta.Text = Today.Date.ToShortDateString
        lblHorVta.Text = TimeOfDay
        mMsg = "Actualizado  a  las  " & TimeOfDay
        strMsgAnt = mMsg
        '
        modDatVenta = Today.Date

        Cursor.Current = Cursors.WaitCursor

        ' The steps run in a fixed order: Crear_AscB, then Registrar_Venta, Grabar_Comisiones and
        ' Exhibe_PlusNoAsignados, with a wait cursor shown until they finish.
        Call Crear_AscB()

        Call Registrar_Venta()

        Call Grabar_Comisiones()

        Call Exhibe_PlusNoAsignados()

        Beep()

        Cursor.Current = Cursors.Default

    End Sub

End Class
