Imports System.data.sqlClient
Imports System.IO.path
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Management


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '*****************************************************************************
    '************************ CATALOGO DE PRODUCTOS *******************************
    '*****************************************************************************
    Dim dapCat As New SqlDataAdapter
    ''' <summary>
    ''' These are the lookup objects for Leer_NolPLu. The command and reader are replaced on each
    ''' call.
    ''' </summary>
    Dim cmdCat As SqlCommand
    Dim darCat As SqlDataReader
    Dim dasCat As New DataSet
    Dim strCat As String

    '*****************************************************************************
    '************************ ENCABEZADO DE NOMINA*******************************
    '*****************************************************************************

    '*****************************************************************************
    '************************ ENCABEZADO DE NOMINA*******************************
    '*****************************************************************************
    Dim cmdImp As SqlCommand
    ''' <summary>
    ''' These are the objects Leer_Ptr uses for its AvtOrd lookup on cnnBDImp.
    ''' </summary>
    Dim dapImp As New SqlDataAdapter
    Dim DarImp As SqlDataReader
    Dim strImp As String


    ''' <summary>
    ''' This adapter and SQL text are used only by Grabar_Eys.
    ''' </summary>
    Dim dapNomEys As New SqlDataAdapter
    Dim strNomEys As String

    '****************************** Variables Para PLU ********************
#Region "VARIABLES PARA PLU"

    ''' <summary>
    ''' decPro and decDes are read only from type 1 lines (positions 140-147 and 132-139). AvtPlus,
    ''' AvtPlu, AvtAnt and AvtVod rows take whatever the fields hold at the time.
    ''' </summary>
    Dim decPro As Decimal
    Dim decDes As Decimal
#End Region

    '*************************************** HP ********************************
    '***************************************************************************
    Dim strMet As String
    '********************************* PLUS *************************************
    '****************************************************************************
    Dim strVod As String
    ''' <summary>
    ''' strSpl is "S" on a split line and becomes AvtVod's split column. strGer comes from positions
    ''' 124-127.
    ''' </summary>
    Dim strSpl As String
    Dim strGer As String

    ''' <summary>
    ''' Read from positions 128-131 of type 1 lines and written as the last column of AvtPlus,
    ''' AvtPlu and AvtAnt.
    ''' </summary>
    Dim strGtecanc As String
    '********************************** EYS  *************************************
    '****************************************************************************
    Dim strFenG As String
    ''' <summary>
    ''' Entry and exit dates (yyyyMMdd) and times for AvtEys. Only type 2 lines fill them.
    ''' </summary>
    Dim strFsaG As String
    Dim strHen As String
    Dim strHsa As String
    Dim strHtr As String
    Dim strPue As String
    '*************************************** BIG *******************************
    '****************************************************************************
    Dim strStaTrf As String
    ''' <summary>
    ''' The reason is read from position 108 of a void line, just before the void is written.
    ''' </summary>
    Dim strMotCan As String
    ''' <summary>
    ''' True only after Leer_NolPLu has read a catalogue row for strPlu.
    ''' </summary>
    Dim bolExisteCat As Boolean
    ''' <summary>
    ''' Set from positions 46-50, only for 9xxxx lines with an amount, and written as the last
    ''' column of AvtAn9.
    ''' </summary>
    Dim strCuarto As String

    '----------------------------------------------------------************
#Region "TABLA AVT DESTINO"
    ''' <summary>
    ''' Stores the raw line under its key. Every insert here builds a VALUES list with no column
    ''' names, so the order of the PreparaStr values must match the table's column order. An error
    ''' is shown and the import continues.
    ''' </summary>
    Private Sub Grabar_Or1()
        Try
            strNomAvt = "INSERT INTO AvtOr1 VALUES (" & _
            PreparaStr(strRcd) & "," & _
            PreparaStr(strLinea) & ")"

            ' The statement is set on the adapter and in strDatos, and Actualiza_datos2 runs it.
            ' The adapter is disposed in Finally either way.
            dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)

            strDatos = strNomAvt

            Actualiza_datos2()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapNomAvt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Sends one type 1 line to the item tables based on the PLU prefix, the flag at position 122
    ''' and the void mark at 30. It reads strLinea directly as well as the shared fields, so
    ''' Leer_NolPLu must already have run.
    ''' </summary>
    Private Sub Grabar_Registro()

        ' PLUs starting with "971" go to AvtAn0 whatever their amount. Other 9xxxx lines go to
        ' AvtAn9 only with a non-zero amount at 70-77, so a "971" line never reaches AvtAn9.
        If Mid(strPlu, 1, 3) = "971" Then
            Grabar_Ant0()
        ElseIf Mid(strPlu, 1, 1) = "9" Then
            If Val(Mid(strLinea, 70, 8)) <> 0 Then
                strCuarto = Mid(strLinea, 46, 5)
                Grabar_Ant9()
            End If
        End If

        ' With flag "f" at position 122, non-void lines go only to AvtAnt and to none of the
        ' tables below.
        If Mid(strLinea, 122, 1) = "f" Then
            If Mid(strLinea, 30, 1) <> "V" Then
                Grabar_PluAnt()
            End If
        Else
            ' AvtPlus takes every non-payment line, voids included, but takes payment lines only
            ' with a non-zero amount.
            If Mid(strPlu, 1, 1) = "9" Then
                If Val(Mid(strLinea, 70, 8)) <> 0 Then
                    Grabar_Plus()
                End If
            Else
                Grabar_Plus()
            End If

            ' AvtPlu takes non-void lines whatever their amount. The sales reports drop the 9xxxx
            ' ones themselves.
            If Mid(strLinea, 30, 1) <> "V" Then
                Grabar_Plu1()
                If strStaTrf = "A" Then
                    ' For a transfer, the two account numbers are swapped before AvtPlt: positions
                    ' 103-108 become strCta and 21-26 become strCt2. The swap stays in the shared
                    ' fields for Grabar_PluSpl, which the caller runs next.
                    strCta = Mid(strLinea, 103, 6)
                    strCt2 = Mid(strLinea, 21, 6)
                    Grabar_PluT()
                End If
            Else
                strMotCan = Mid(strLinea, 108, 1) 'Buscar el motivo de cancelacion
                ' A void reaches AvtVod only when position 79 is "1".
                If Mid(strLinea, 79, 1) = "1" Then
                    Grabar_Voids()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes an AvtPlus row with the same 21 values, in the same order, as AvtPlu and AvtAnt.
    ''' </summary>
    Private Sub Grabar_Plus()
        Try
            strNomAvt = "INSERT INTO AvtPlus VALUES (" & _
            PreparaStr(strPlu) & "," & _
            PreparaStr(strHor) & "," & _
            PreparaStr(strFecG) & "," & _
            PreparaStr(strPos) & "," & _
            PreparaStr(strCta) & "," & _
            PreparaStr(strNot) & "," & _
            PreparaStr(strQty) & "," & _
            PreparaStr(strVod) & "," & _
            PreparaStr(strNoc) & "," & _
            PreparaStr(decCan) & "," & _
            PreparaStr(decImp) & "," & _
            PreparaStr(decDes) & "," & _
            PreparaStr(strMea) & "," & _
            PreparaStr(strMeo) & "," & _
            PreparaStr(strLoc) & "," & _
            PreparaStr(strGer) & "," & _
            PreparaStr(decPro) & "," & _
            PreparaStr(strRcd) & "," & _
            PreparaStr(strPtr) & "," & _
            PreparaStr(strnolPlu) & "," & _
            PreparaStr(strGtecanc) & ")"

            dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)

            strDatos = strNomAvt

            Actualiza_datos2()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapNomAvt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Writes an AvtCta account row from the type 0 fields. Its last column always gets the literal
    ''' 1.
    ''' </summary>
    Private Sub Grabar_Plu0()
        Try
            strNomAvt = "INSERT INTO AvtCta VALUES (" & _
            PreparaStr(strHor) & "," & _
            PreparaStr(strFecG) & "," & _
            PreparaStr(strPos) & "," & _
            PreparaStr(strCta) & "," & _
            PreparaStr(strNot) & "," & _
            PreparaStr(intPer) & "," & _
            PreparaStr(strNma) & "," & _
            PreparaStr(strMea) & "," & _
            PreparaStr(strMet) & "," & _
            PreparaStr(strCla) & "," & _
            PreparaStr(decCar) & "," & _
            PreparaStr(decIva) & "," & _
            PreparaStr(decCob) & "," & _
            PreparaStr(decCam) & "," & _
            PreparaStr(strCli) & "," & _
            PreparaStr(strPen) & "," & _
            PreparaStr(strCaj) & "," & _
            PreparaStr(strFol) & "," & _
            PreparaStr(strLoc) & "," & _
            PreparaStr(strHco) & "," & _
            PreparaStr(strRcd) & "," & _
            PreparaStr(strPtr) & "," & _
            PreparaStr(strTrf) & "," & _
            PreparaStr(strCt2) & "," & _
            PreparaStr(1) & ")"

            dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)

            strDatos = strNomAvt

            Actualiza_datos2()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapNomAvt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Writes the AvtPlu row, the table the sales reports group and sum.
    ''' </summary>
    Private Sub Grabar_Plu1()
        Try
            strNomAvt = "INSERT INTO AvtPlu VALUES (" & _
            PreparaStr(strPlu) & "," & _
            PreparaStr(strHor) & "," & _
            PreparaStr(strFecG) & "," & _
            PreparaStr(strPos) & "," & _
            PreparaStr(strCta) & "," & _
            PreparaStr(strNot) & "," & _
            PreparaStr(strQty) & "," & _
            PreparaStr(strVod) & "," & _
            PreparaStr(strNoc) & "," & _
            PreparaStr(decCan) & "," & _
            PreparaStr(decImp) & "," & _
            PreparaStr(decDes) & "," & _
            PreparaStr(strMea) & "," & _
            PreparaStr(strMeo) & "," & _
            PreparaStr(strLoc) & "," & _
            PreparaStr(strGer) & "," & _
            PreparaStr(decPro) & "," & _
            PreparaStr(strRcd) & "," & _
            PreparaStr(strPtr) & "," & _
            PreparaStr(strnolPlu) & "," & _
            PreparaStr(strGtecanc) & ")"

            dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)

            strDatos = strNomAvt

            Actualiza_datos2()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapNomAvt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Writes an AvtAn0 row for 971xx lines: account, time, PLU, name, amount, both waiter codes,
    ''' pointer, key and location.
    ''' </summary>
    Private Sub Grabar_Ant0()
        Try
            strNomAvt = "INSERT INTO AvtAn0 VALUES (" & _
            PreparaStr(strCta) & "," & _
            PreparaStr(strHor) & "," & _
            PreparaStr(strPlu) & "," & _
            PreparaStr(strNoc) & "," & _
            PreparaStr(decImp) & "," & _
            PreparaStr(strMea) & "," & _
            PreparaStr(strMeo) & "," & _
            PreparaStr(strPtr) & "," & _
            PreparaStr(strRcd) & "," & _
            PreparaStr(strLoc) & ")"

            dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)

            strDatos = strNomAvt

            Actualiza_datos2()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapNomAvt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Has the same shape as AvtAn0, but with strDes in place of the name and no amount.
    ''' </summary>
    Private Sub Grabar_Ant1()
        Try
            strNomAvt = "INSERT INTO AvtAn1 VALUES (" & _
            PreparaStr(strCta) & "," & _
            PreparaStr(strHor) & "," & _
            PreparaStr(strPlu) & "," & _
            PreparaStr(strDes) & "," & _
            PreparaStr(strMea) & "," & _
            PreparaStr(strMeo) & "," & _
            PreparaStr(strPtr) & "," & _
            PreparaStr(strRcd) & "," & _
            PreparaStr(strLoc) & ")"

            dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)

            strDatos = strNomAvt

            Actualiza_datos2()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapNomAvt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Writes an AvtAn9 payment row, with strCuarto as the eleventh value. The tip, courtesy and
    ''' payment-kind reports read this table.
    ''' </summary>
    Private Sub Grabar_Ant9()
        Try
            strNomAvt = "INSERT INTO AvtAn9 VALUES (" & _
            PreparaStr(strCta) & "," & _
            PreparaStr(strHor) & "," & _
            PreparaStr(strPlu) & "," & _
            PreparaStr(strNoc) & "," & _
            PreparaStr(decImp) & "," & _
            PreparaStr(strMea) & "," & _
            PreparaStr(strMeo) & "," & _
            PreparaStr(strPtr) & "," & _
            PreparaStr(strRcd) & "," & _
            PreparaStr(strLoc) & "," & _
            PreparaStr(strCuarto) & ")"

            dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)

            strDatos = strNomAvt

            Actualiza_datos2()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapNomAvt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Writes an AvtAnt row in the item layout, for lines flagged "f".
    ''' </summary>
    Private Sub Grabar_PluAnt()
        Try
            strNomAvt = "INSERT INTO AvtAnt VALUES (" & _
            PreparaStr(strPlu) & "," & _
            PreparaStr(strHor) & "," & _
            PreparaStr(strFecG) & "," & _
            PreparaStr(strPos) & "," & _
            PreparaStr(strCta) & "," & _
            PreparaStr(strNot) & "," & _
            PreparaStr(strQty) & "," & _
            PreparaStr(strVod) & "," & _
            PreparaStr(strNoc) & "," & _
            PreparaStr(decCan) & "," & _
            PreparaStr(decImp) & "," & _
            PreparaStr(decDes) & "," & _
            PreparaStr(strMea) & "," & _
            PreparaStr(strMeo) & "," & _
            PreparaStr(strLoc) & "," & _
            PreparaStr(strGer) & "," & _
            PreparaStr(decPro) & "," & _
            PreparaStr(strRcd) & "," & _
            PreparaStr(strPtr) & "," & _
            PreparaStr(strnolPlu) & "," & _
            PreparaStr(strGtecanc) & ")"

            dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)

            strDatos = strNomAvt

            Actualiza_datos2()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapNomAvt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Writes an AvtPlt row: both account numbers as Grabar_Registro left them after the swap, with
    ''' quantity, amount, location, key and pointer.
    ''' </summary>
    Private Sub Grabar_PluT()
        Try
            strNomAvt = "INSERT INTO AvtPlt VALUES (" & _
            PreparaStr(strPlu) & "," & _
            PreparaStr(strHor) & "," & _
            PreparaStr(strFecG) & "," & _
            PreparaStr(strPos) & "," & _
            PreparaStr(strCta) & "," & _
            PreparaStr(strCt2) & "," & _
            PreparaStr(strMea) & "," & _
            PreparaStr(strMeo) & "," & _
            PreparaStr(strNot) & "," & _
            PreparaStr(strQty) & "," & _
            PreparaStr(decCan) & "," & _
            PreparaStr(decImp) & "," & _
            PreparaStr(strLoc) & "," & _
            PreparaStr(strRcd) & "," & _
            PreparaStr(strPtr) & ")"

            dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)

            strDatos = strNomAvt

            Actualiza_datos2()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapNomAvt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Writes an AvtVod row in the item layout, with the split mark and strMotCan as its last two
    ''' values.
    ''' </summary>
    Private Sub Grabar_Voids()
        Try
            strNomAvt = "INSERT INTO AvtVod VALUES (" & _
            PreparaStr(strPlu) & "," & _
            PreparaStr(strHor) & "," & _
            PreparaStr(strFecG) & "," & _
            PreparaStr(strPos) & "," & _
            PreparaStr(strCta) & "," & _
            PreparaStr(strNot) & "," & _
            PreparaStr(strQty) & "," & _
            PreparaStr(strVod) & "," & _
            PreparaStr(strNoc) & "," & _
            PreparaStr(decCan) & "," & _
            PreparaStr(decImp) & "," & _
            PreparaStr(decDes) & "," & _
            PreparaStr(strMea) & "," & _
            PreparaStr(strMeo) & "," & _
            PreparaStr(strLoc) & "," & _
            PreparaStr(strGer) & "," & _
            PreparaStr(decPro) & "," & _
            PreparaStr(strRcd) & "," & _
            PreparaStr(strPtr) & "," & _
            PreparaStr(strnolPlu) & "," & _
            PreparaStr(strSpl) & "," & _
            PreparaStr(strMotCan) & ")"

            dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)

            strDatos = strNomAvt

            Actualiza_datos2()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapNomAvt.Dispose()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Writes an AvtEys row from a type 2 line. It has its own adapter but uses the same cnnBDAvt
    ''' and Actualiza_datos2 as the other inserts.
    ''' </summary>
    Private Sub Grabar_Eys()
        Try
            strNomEys = "INSERT INTO AvtEys VALUES (" & _
            PreparaStr(strNum) & "," & _
            PreparaStr(strPue) & "," & _
            PreparaStr(strFenG) & "," & _
            PreparaStr(strFsaG) & "," & _
            PreparaStr(strHen) & "," & _
            PreparaStr(strHsa) & "," & _
            PreparaStr(strHtr) & "," & _
            PreparaStr(strRcd) & ")"

            dapNomEys.InsertCommand = New SqlCommand(strNomEys, cnnBDAvt)


            strDatos = strNomEys

            Actualiza_datos2()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapNomEys.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the AvtOrd row keyed by strPtr on cnnBDImp, which must already be open, and copies
    ''' its third column into strMeo. With no row strMeo keeps its value, and a NULL in that column
    ''' makes it empty.
    ''' </summary>
    Private Sub Leer_Ptr()
        Try
            strImp = "SELECT * FROM AvtOrd " & _
            "WHERE AvtOrd_Rcd = " & PreparaStr(strPtr)

            cmdImp = New SqlCommand(strImp, cnnBDImp)
            dapImp.SelectCommand = New SqlCommand(strImp, cnnBDImp)
            DarImp = cmdImp.ExecuteReader()

            If DarImp.HasRows Then
                If DarImp.Read Then
                    Try
                        strMeo = DarImp.GetString(2)
                    Catch ex As Exception
                        strMeo = ""
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdImp.Dispose()
            dapImp.Dispose()
            DarImp.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Looks up strPlu in the catalogue on cnnBDCat, which Registrar_Venta keeps open for the whole
    ''' sales loop.
    ''' </summary>
    Private Sub Leer_NolPLu()
        ' The outputs are reset first, so a PLU missing from AvtCat gives an empty name, price 0,
        ' type "0" and no department instead of the previous line's values.
        bolExisteCat = False
        strnolPlu = ""
        strNocPlu = ""
        decPreTem = 0
        strTip = "0"
        strDepto = ""

        Try
            ' SELECT * is read by position (1, 2, 5, 6, 7), so these reads depend on AvtCat's
            ' column order. Only the first matching row is used.
            strCat = "SELECT * FROM AvtCat " & _
                    "WHERE AvtCat_Plu = " & PreparaStr(strPlu)
            cmdCat = New SqlCommand(strCat, cnnBDCat)
            dapCat.SelectCommand = New SqlCommand(strCat, cnnBDCat)
            darCat = cmdCat.ExecuteReader()

            If darCat.HasRows Then
                If darCat.Read Then
                    ' Each column has its own Try, so a NULL or a value of another type resets
                    ' only that one field.
                    Try
                        strnolPlu = darCat.GetString(1).Trim
                    Catch ex As Exception
                        strnolPlu = ""
                    End Try
                    Try
                        strNocPlu = darCat.GetString(2).Trim
                    Catch ex As Exception
                        strNocPlu = ""
                    End Try
                    Try
                        ' GetDecimal throws unless the column holds a Decimal, which leaves the
                        ' price at 0.
                        decPreTem = darCat.GetDecimal(5)
                    Catch ex As Exception
                        decPreTem = 0
                    End Try

                    Try
                        strTip = darCat.GetString(6)
                    Catch ex As Exception
                        strTip = "0"
                    End Try

                    Try
                        strDepto = darCat.GetString(7)
                    Catch ex As Exception
                        strDepto = ""
                    End Try
                    ' Set once a row has been read, even if some fields fell back to their
                    ' defaults.
                    bolExisteCat = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCat.Dispose()
            dasCat.Dispose()
            ' The reader is closed in Finally so that cnnBDCat can run the next lookup. The
            ' Nothing test covers the case where no reader was ever created.
            If Not darCat Is Nothing Then darCat.Close()
        End Try
    End Sub
End Class
