''' <summary>
''' Picks one Crystal Reports layout according to modRep, fills it with the rows of the shared view
''' modDataView and a set of header parameters, and then either shows it in CrystalReportViewer1 or
''' sends it to the printer named by modImpn. The Load handler runs everything once by calling
''' ExhibeReporte. Most report kinds copy the visible rows of the view into datTabla through
''' Convierte_DataView_en_Tabla before binding them, while cases 20, 26 and 27 use DataView.ToTable
''' instead. Because the work happens in Load, every value a case reads (modRep, mRep, mExhImp, the
''' sale date, titles, names and totals) must already hold its final value when the form is created
''' and shown. In print mode the form closes itself right after printing, so it stays open only when
''' the report is displayed or an error message has appeared.
''' </summary>
Public Class frmPos_ImpReportes

    Public Sub New()
        ' Visual Basic runs field initializers, including every New report object declared below,
        ' right after this base constructor call and before InitializeComponent. So all report
        ' instances are built each time the form is created, whether or not the chosen case uses
        ' them, and they exist before the designer controls do.
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' One report instance per report kind, numbered to match the modRep case that uses it. Several
    ''' kinds share the cyrVentas layout and differ only in title and data. Numbers 23 and 24 have
    ''' no field because those cases build their report object locally and pick its layout from
    ''' mRep.
    ''' </summary>
    Private cyrReporte1 As New cyrVentas
    Private cyrReporte2 As New cyrVentas
    Private cyrReporte3 As New cyrVentas
    Private cyrReporte4 As New cyrVentas
    Private cyrReporte5 As New cyrVentas
    Private cyrReporte6 As New cyrVentas
    Private cyrReporte7 As New cyrVentas
    Private cyrReporte8 As New cyrVentas
    Private cyrReporte9 As New cyrVentas
    Private cyrReporte10 As New cyrVentas
    ''' <summary>
    ''' Of the first twelve cases, only case 11 uses cyrVentas2. It gets two extra parameters,
    ''' NumTarj and Nomtarj, which the cyrVentas cases never set.
    ''' </summary>
    Private cyrReporte11 As New cyrVentas2
    Private cyrReporte12 As New cyrVentas
    ''' <summary>
    ''' From here on, each field has its own layout class, except that cyrReporte26 and cyrReporte27
    ''' use second versions (cyrPropinas2, cyrPropDet2) of the layouts behind cases 19 and 20.
    ''' </summary>
    Private cyrReporte13 As New cyrVtaPorTipo
    Private cyrReporte14 As New cyrAudCtas
    Private cyrReporte15 As New cyrCancPlus
    Private cyrReporte16 As New cyrCortYdesc
    Private cyrReporte17 As New cyrTransf
    Private cyrReporte18 As New cyrSplits
    Private cyrReporte19 As New cyrPropinas
    Private cyrReporte20 As New cyrPropDet
    Private cyrReporte21 As New cyrCms
    Private cyrReporte22 As New cyrCmsDet
    ''' <summary>
    ''' Case 25 sets the largest parameter set in this form, so its layout must define every name
    ''' that case passes, from NumCaj through SalEfe.
    ''' </summary>
    Private cyrReporte25 As New cyrAudCtasCajDet
    Private cyrReporte26 As New cyrPropinas2
    Private cyrReporte27 As New cyrPropDet2
    ''' <summary>
    ''' Takes the DataView from modDataView by plain assignment. DataView is a reference type, so
    ''' this shares the same view object. Its current filter and sort decide which rows reach the
    ''' report and in what order.
    ''' </summary>
    Private davCdx As New DataView
    ''' <summary>
    ''' Data source that gets bound to the chosen report. Each case replaces this reference with a
    ''' fresh table, built either by Convierte_DataView_en_Tabla or by DataView.ToTable, so nothing
    ''' from an earlier binding carries over.
    ''' </summary>
    Private datTabla As New DataTable
    Private datTabla2 As New DataTable
    Private datTabla3 As New DataTable
    ''' <summary>
    ''' Loop counter for Convierte_DataView_en_Tabla. It is declared at class level, so after the
    ''' loop it still holds the last index used.
    ''' </summary>
    Dim intI As Integer
    Dim strMon As String
    Dim strReporte As String
    Dim strPF As String
    Dim strPdf As String
    Dim strFecha As String
    Dim strDirSie As String = "\Proveedor Ejemplo"
    Dim strDirEys As String = "\Entradas y Salidas\Reps"
    Dim strFecVta As String

    ''' <summary>
    ''' The report is built before the form first paints.
    ''' </summary>
    Private Sub frmPos_ImpReportes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The processor_architecture variable describes the running process. A 64-bit process
        ' reads AMD64 and gets the 32-bit Program Files folder from programfiles(x86). Any other
        ' value, including Nothing when the variable is absent, falls back to programfiles.
        strPF = System.Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = System.Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = System.Environment.GetEnvironmentVariable("programfiles")
        End If
        ' Shows the wait cursor while the report is loaded and bound. ExhibeReporte sets and
        ' clears the cursor itself, and the line after the call sets the default cursor again once
        ' it returns.
        Cursor.Current = Cursors.WaitCursor
        ' This runs inside Load. In print mode, ExhibeReporte can close the form before it is ever
        ' painted, and the remaining cursor line still runs on the closing form.
        ExhibeReporte()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub frmPos_ImpReportes_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

    End Sub


    ''' <summary>
    ''' Dispatches on modRep to one block per report kind, 1 through 27. Every block works in the
    ''' same order: take modDataView, build datTabla, bind it with SetDataSource, set the header
    ''' parameters, set the printer name, then display or print. A modRep outside 1 to 27, or an
    ''' mRep other than 0 or 1 in cases 23 and 24, matches no branch: nothing is bound, no message
    ''' appears and the viewer stays empty. Each block has its own Try, so a failure shows a message
    ''' box and control still reaches the final cursor reset.
    ''' </summary>
    Private Sub ExhibeReporte()
        Cursor.Current = Cursors.WaitCursor
        Select Case modRep
            Case 1 'ventas por supercategoria
                Try
                    ' Case 1 sets the pattern the other cases copy. The view is taken by reference
                    ' and its visible rows are copied into datTabla, so the report reads exactly
                    ' the rows the view exposes at this moment, in the view's order.
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    ' The table is bound before any parameter is set, and every case keeps this
                    ' order. An empty view gives a table with columns but no rows, so the report
                    ' prints its headers without detail lines.
                    cyrReporte1.SetDataSource(datTabla)

                    ' Each parameter name must exist in the report layout. If a name is not
                    ' defined there, the call throws and control jumps to the Catch below,
                    ' skipping both display and printing for this report.
                    cyrReporte1.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte1.SetParameterValue("Titulo", "VENTAS POR SUPERCATEGORIA")
                    ' The card parameter gets this same fixed literal in every case of this
                    ' method, whatever report is chosen.
                    cyrReporte1.SetParameterValue("Tarjeta", "9999 VENTAS")
                    ' The terminal label joins the point-of-sale and location numbers. With modPos
                    ' 3 and modLoc 1 it reads t3  L1, with two spaces before the L.
                    cyrReporte1.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    ' ToShortDateString formats mdatVta using the current culture, so the date
                    ' printed after the fixed Spanish prefix depends on the machine's regional
                    ' settings.
                    cyrReporte1.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte1.SetParameterValue("Mensaje", mMsg)

                    ' The printer name is set before the display-or-print choice. That way
                    ' PrintToPrinter in the Else branch sends the job to modImpn instead of the
                    ' system default printer.
                    cyrReporte1.PrintOptions.PrinterName = modImpn
                    ' Only the exact string 1 displays the report. Any other value of mExhImp,
                    ' including an empty string or Nothing, prints it directly.
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte1
                        ' Zoom level 1 tells the viewer to fit the page width to the window.
                        CrystalReportViewer1.Zoom(1)
                    Else
                        ' Prints one copy, not collated. Start and end page both 0 ask Crystal
                        ' Reports to print every page of the report.
                        cyrReporte1.PrintToPrinter(1, False, 0, 0)
                        ' Closes right after printing, so the form never stays on screen in print
                        ' mode. In display mode it stays open until the user closes it.
                        Me.Close()
                    End If
                Catch ex As Exception
                    ' Inside a Catch block Visual Basic also fills the Err object, so Err.Number
                    ' and Err.Description describe the same exception held in ex. After the
                    ' message, the form stays open and the viewer shows no report.
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try


            ' Cases 2 through 10 and case 12 repeat case 1 with the same cyrVentas layout and the
            ' same six parameter names. Only the title and the report instance change, so what
            ' separates these reports is the content and order of modDataView.
            Case 2 'ventas por categoria
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte2.SetDataSource(datTabla)

                    cyrReporte2.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte2.SetParameterValue("Titulo", "VENTAS  POR  CATEGORIA")
                    cyrReporte2.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte2.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte2.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte2.SetParameterValue("Mensaje", mMsg)

                    cyrReporte2.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte2
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte2.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            ' Same steps as case 1, on a separate cyrVentas instance. Only the title text differs.
            Case 3 'ventas por subcategoria
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte3.SetDataSource(datTabla)

                    cyrReporte3.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte3.SetParameterValue("Titulo", "VENTAS  POR  SUBCATEGORIA")
                    cyrReporte3.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte3.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte3.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte3.SetParameterValue("Mensaje", mMsg)

                    cyrReporte3.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte3
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte3.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            ' Same steps as case 1, with its own title. Any grouping by product code has to come
            ' from the rows in modDataView, because the layout is the same cyrVentas used above.
            Case 4 'ventas por plu
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte4.SetDataSource(datTabla)

                    cyrReporte4.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte4.SetParameterValue("Titulo", "VENTAS  POR  PLU")
                    cyrReporte4.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte4.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte4.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte4.SetParameterValue("Mensaje", mMsg)

                    cyrReporte4.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte4
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte4.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try


            ' Same layout and parameters as case 1. The rows supplied in modDataView decide how
            ' the figures are split.
            Case 5 'ventas por mesero
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte5.SetDataSource(datTabla)

                    cyrReporte5.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte5.SetParameterValue("Titulo", "VENTAS  POR  MESERO")
                    cyrReporte5.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte5.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte5.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte5.SetParameterValue("Mensaje", mMsg)

                    cyrReporte5.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte5
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte5.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            ' Identical to case 5 except for the title text and the report instance, so the two
            ' reports differ only by the order of the rows in modDataView.
            Case 6 'ventas por mesero - orden
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte6.SetDataSource(datTabla)

                    cyrReporte6.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte6.SetParameterValue("Titulo", "VENTAS POR MESERO - ORDE")
                    cyrReporte6.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte6.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte6.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte6.SetParameterValue("Mensaje", mMsg)

                    cyrReporte6.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte6
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte6.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            ' Same cyrVentas layout and the same six parameters as the cases above. Only the title
            ' differs.
            Case 7 'ventas por hora
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte7.SetDataSource(datTabla)

                    cyrReporte7.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte7.SetParameterValue("Titulo", "VENTAS  POR  HORA")
                    cyrReporte7.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte7.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte7.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte7.SetParameterValue("Mensaje", mMsg)

                    cyrReporte7.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte7
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte7.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            ' Cases 8 and 9 bind the same cyrVentas layout with the same parameters. Any ranking
            ' by amount or by quantity therefore comes only from the row order of modDataView,
            ' which Convierte_DataView_en_Tabla keeps unchanged.
            Case 8 'ventas por plus p/importe
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte8.SetDataSource(datTabla)

                    cyrReporte8.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte8.SetParameterValue("Titulo", "ALTO  MOV  PLUS  P/IMPORTE")
                    cyrReporte8.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte8.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte8.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte8.SetParameterValue("Mensaje", mMsg)

                    cyrReporte8.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte8
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte8.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try


            ' Counterpart of case 8. Everything except the title matches, so the sort order of the
            ' incoming view alone makes the difference.
            Case 9 'ventas por plus p/cantidad
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte9.SetDataSource(datTabla)

                    cyrReporte9.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte9.SetParameterValue("Titulo", "ALTO  MOV  PLUS  P/CANTIDAD")
                    cyrReporte9.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte9.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte9.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte9.SetParameterValue("Mensaje", mMsg)

                    cyrReporte9.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte9
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte9.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try


            ' Still the cyrVentas layout, but the title adds modPosx. The Terminal line below
            ' keeps using modPos, so the two can show different values.
            Case 10 'venta de plus
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte10.SetDataSource(datTabla)

                    cyrReporte10.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    ' Concatenation turns modPosx into text. If it is Nothing or empty, the title
                    ' ends with the separator and nothing after it.
                    cyrReporte10.SetParameterValue("Titulo", "VENTA DE PLUS  -  POS " & modPosx)
                    cyrReporte10.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte10.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte10.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte10.SetParameterValue("Mensaje", mMsg)

                    cyrReporte10.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte10
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte10.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            ' Uses the cyrVentas2 layout, adds modTar to the title, and sets two extra parameters,
            ' NumTarj and Nomtarj, taken from mNumTar and mNomTar.
            Case 11 'venta de plus por tarjeta
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte11.SetDataSource(datTabla)

                    cyrReporte11.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte11.SetParameterValue("Titulo", "VENTA DE PLUS  -  TARJ " & modTar)
                    cyrReporte11.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte11.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte11.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    ' mNumTar and mNomTar are also read by cases 20, 25 and 27, so the same pair
                    ' of values can appear under different parameter names depending on the
                    ' report.
                    cyrReporte11.SetParameterValue("NumTarj", mNumTar)
                    cyrReporte11.SetParameterValue("Nomtarj", mNomTar)
                    cyrReporte11.SetParameterValue("Mensaje", mMsg)

                    cyrReporte11.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte11
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte11.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try


            ' Same cyrVentas layout as cases 1 to 10. The title adds modLocx, while the Terminal
            ' line keeps using modLoc.
            Case 12 'venta de plus por local
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte12.SetDataSource(datTabla)

                    cyrReporte12.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte12.SetParameterValue("Titulo", "VENTA DE PLUS  -  LOC " & modLocx)
                    cyrReporte12.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte12.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte12.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte12.SetParameterValue("Mensaje", mMsg)

                    cyrReporte12.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte12
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte12.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try


            ' Uses its own cyrVtaPorTipo layout but passes exactly the six standard parameters
            ' used by the cyrVentas cases.
            Case 13 'ventas por tipo
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte13.SetDataSource(datTabla)

                    cyrReporte13.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte13.SetParameterValue("Titulo", "VENTAS  POR  TIPO")
                    cyrReporte13.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte13.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte13.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte13.SetParameterValue("Mensaje", mMsg)

                    cyrReporte13.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte13
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte13.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try


            ' The account audit layout receives the six standard parameters plus Cobrado.
            Case 14 'auditoria de cuentas de cajera
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte14.SetDataSource(datTabla)

                    cyrReporte14.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte14.SetParameterValue("Titulo", "AUDITORIA  DE  CUENTAS")
                    cyrReporte14.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte14.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte14.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte14.SetParameterValue("Mensaje", mMsg)
                    ' Passes mdecTotCob as the value itself, not turned into text, so the layout
                    ' decides how Cobrado is formatted.
                    cyrReporte14.SetParameterValue("Cobrado", mdecTotCob)

                    cyrReporte14.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte14
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte14.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            ' Each of cases 15 through 18 has its own layout class. All of them receive only the
            ' six standard parameters, so whatever they show beyond the header comes from the rows
            ' of modDataView.
            Case 15 'cancelaciones
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte15.SetDataSource(datTabla)

                    cyrReporte15.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte15.SetParameterValue("Titulo", "CANCELACIONES")
                    cyrReporte15.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte15.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte15.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte15.SetParameterValue("Mensaje", mMsg)

                    cyrReporte15.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte15
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte15.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            ' Own layout, cyrCortYdesc. Steps and parameters are the same as in the standard
            ' cases.
            Case 16 'cortesias y descuentos
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte16.SetDataSource(datTabla)

                    cyrReporte16.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte16.SetParameterValue("Titulo", "CORTESIAS  Y  DESCUENTOS")
                    cyrReporte16.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte16.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte16.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte16.SetParameterValue("Mensaje", mMsg)

                    cyrReporte16.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte16
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte16.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try


            ' Own layout, cyrTransf. Steps and parameters are the same as in the standard cases.
            Case 17 'transferencias de cuenta
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte17.SetDataSource(datTabla)

                    cyrReporte17.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte17.SetParameterValue("Titulo", "TRANSFERENCIA DE CUENTAS")
                    cyrReporte17.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte17.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte17.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte17.SetParameterValue("Mensaje", mMsg)

                    cyrReporte17.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte17
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte17.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try


            ' Own layout, cyrSplits. The title string here is what the report header shows.
            Case 18 'splits
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte18.SetDataSource(datTabla)

                    cyrReporte18.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte18.SetParameterValue("Titulo", "PLUS  DIVIDIDOS")
                    cyrReporte18.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte18.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte18.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte18.SetParameterValue("Mensaje", mMsg)

                    cyrReporte18.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte18
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte18.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try


            ' Adds a Cajero parameter taken from mCaj to the six standard ones. Cases 20 and 27
            ' set it as well.
            Case 19 'propinas
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte19.SetDataSource(datTabla)

                    cyrReporte19.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte19.SetParameterValue("Titulo", "PROPINAS  POR  MESERO")
                    cyrReporte19.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte19.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte19.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte19.SetParameterValue("Mensaje", mMsg)
                    cyrReporte19.SetParameterValue("Cajero", mCaj)

                    cyrReporte19.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte19
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte19.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try


            ' Detailed tip report. Its header is built from modTar, mNumTar, mNomTar and mCaj.
            Case 20 'propinas detallado
                Try
                    davCdx = modDataView
                    ' Here the table comes from DataView.ToTable instead of
                    ' Convierte_DataView_en_Tabla. ToTable also returns a new table holding only
                    ' the rows the view exposes, in the view's order, but builds its columns from
                    ' the view rather than cloning the underlying table's full schema. The shared
                    ' counter intI is not touched in this case.
                    datTabla = davCdx.ToTable

                    cyrReporte20.SetDataSource(datTabla)

                    cyrReporte20.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte20.SetParameterValue("Titulo", "PROPINAS  POR  MESERO  " & modTar)
                    cyrReporte20.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte20.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte20.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte20.SetParameterValue("Mensaje", mMsg)
                    ' The NumMro and NomMro parameters reuse mNumTar and mNomTar, the same values
                    ' case 11 sends as NumTarj and Nomtarj.
                    cyrReporte20.SetParameterValue("NumMro", mNumTar)
                    cyrReporte20.SetParameterValue("NomMro", mNomTar)
                    cyrReporte20.SetParameterValue("Cajero", mCaj)

                    cyrReporte20.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte20
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte20.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try


            ' Own cyrCms layout, with only the six standard parameters.
            Case 21 'comisiones
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte21.SetDataSource(datTabla)

                    cyrReporte21.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte21.SetParameterValue("Titulo", "COMISIONES")
                    cyrReporte21.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte21.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte21.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte21.SetParameterValue("Mensaje", mMsg)

                    cyrReporte21.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte21
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte21.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try


            ' Detailed commissions report. mNumCms appears both in the title and as the NumMro
            ' parameter, next to the name from mNomCms.
            Case 22 'comisiones detallado
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte22.SetDataSource(datTabla)

                    cyrReporte22.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    ' With mNumCms 7 the title reads COMISIONES  DE  7, with the double spaces
                    ' kept exactly as written.
                    cyrReporte22.SetParameterValue("Titulo", "COMISIONES  DE  " & mNumCms)
                    cyrReporte22.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte22.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte22.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte22.SetParameterValue("Mensaje", mMsg)
                    cyrReporte22.SetParameterValue("NumMro", mNumCms)
                    cyrReporte22.SetParameterValue("NomMro", mNomCms)

                    cyrReporte22.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte22
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte22.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try


            Case 23 'comisiones concentrado
                ' mRep chooses between two layouts for the same data and parameters: 0 uses
                ' cyrCmsMro and 1 uses cyrCmsMro2. Any other value runs neither branch, so the
                ' viewer stays empty and no message appears.
                Select Case mRep
                    Case 0
                        ' This report is a local variable rather than a field, so each time the
                        ' branch runs it builds a new report object, and nothing outside this
                        ' block can reach it.
                        Dim cyrReporte23 As New cyrCmsMro
                        Try
                            davCdx = modDataView
                            Convierte_DataView_en_Tabla()
                            cyrReporte23.SetDataSource(datTabla)

                            cyrReporte23.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            cyrReporte23.SetParameterValue("Titulo", "COMISIONES POR MESERO")
                            cyrReporte23.SetParameterValue("Tarjeta", "9999 VENTAS")
                            cyrReporte23.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                            cyrReporte23.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                            cyrReporte23.SetParameterValue("Mensaje", mMsg)

                            cyrReporte23.PrintOptions.PrinterName = modImpn
                            If mExhImp = "1" Then
                                CrystalReportViewer1.ReportSource = cyrReporte23
                                CrystalReportViewer1.Zoom(1)
                            Else
                                cyrReporte23.PrintToPrinter(1, False, 0, 0)
                                Me.Close()
                            End If
                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try

                    ' Same steps, title and parameters as the branch above. Only the layout class
                    ' differs.
                    Case 1
                        Dim cyrReporte23 As New cyrCmsMro2
                        Try
                            davCdx = modDataView
                            Convierte_DataView_en_Tabla()
                            cyrReporte23.SetDataSource(datTabla)

                            cyrReporte23.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            cyrReporte23.SetParameterValue("Titulo", "COMISIONES POR MESERO")
                            cyrReporte23.SetParameterValue("Tarjeta", "9999 VENTAS")
                            cyrReporte23.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                            cyrReporte23.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                            cyrReporte23.SetParameterValue("Mensaje", mMsg)

                            cyrReporte23.PrintOptions.PrinterName = modImpn
                            If mExhImp = "1" Then
                                CrystalReportViewer1.ReportSource = cyrReporte23
                                CrystalReportViewer1.Zoom(1)
                            Else
                                cyrReporte23.PrintToPrinter(1, False, 0, 0)
                                Me.Close()
                            End If
                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                End Select
            Case 24 'comisiones concentrado detallado
                ' Works like case 23, on the detailed layouts: mRep 0 selects cyrCmsMroDet, 1
                ' selects cyrCmsMroDet2, and any other value shows nothing.
                Select Case mRep
                    Case 0
                        ' Local report object, built fresh each time this branch runs, just like
                        ' the one in case 23.
                        Dim cyrReporte24 As New cyrCmsMroDet
                        Try
                            davCdx = modDataView
                            Convierte_DataView_en_Tabla()
                            cyrReporte24.SetDataSource(datTabla)

                            cyrReporte24.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            ' The title and the NumMro parameter both take mNumCms, so the number
                            ' in the header and the one in the body always match.
                            cyrReporte24.SetParameterValue("Titulo", "COMISIONES MESERO " & mNumCms)
                            cyrReporte24.SetParameterValue("Tarjeta", "9999 VENTAS")
                            cyrReporte24.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                            cyrReporte24.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                            cyrReporte24.SetParameterValue("Mensaje", mMsg)
                            cyrReporte24.SetParameterValue("NumMro", mNumCms)
                            cyrReporte24.SetParameterValue("NomMro", mNomCms)

                            cyrReporte24.PrintOptions.PrinterName = modImpn
                            If mExhImp = "1" Then
                                CrystalReportViewer1.ReportSource = cyrReporte24
                                CrystalReportViewer1.Zoom(1)
                            Else
                                cyrReporte24.PrintToPrinter(1, False, 0, 0)
                                Me.Close()
                            End If
                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try

                    Case 1
                        ' Second layout choice. Its parameters are identical to the branch above,
                        ' so switching mRep changes only the layout.
                        Dim cyrReporte24 As New cyrCmsMroDet2
                        Try
                            davCdx = modDataView
                            Convierte_DataView_en_Tabla()
                            cyrReporte24.SetDataSource(datTabla)

                            cyrReporte24.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            cyrReporte24.SetParameterValue("Titulo", "COMISIONES MESERO " & mNumCms)
                            cyrReporte24.SetParameterValue("Tarjeta", "9999 VENTAS")
                            cyrReporte24.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                            cyrReporte24.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                            cyrReporte24.SetParameterValue("Mensaje", mMsg)
                            cyrReporte24.SetParameterValue("NumMro", mNumCms)
                            cyrReporte24.SetParameterValue("NomMro", mNomCms)

                            cyrReporte24.PrintOptions.PrinterName = modImpn
                            If mExhImp = "1" Then
                                CrystalReportViewer1.ReportSource = cyrReporte24
                                CrystalReportViewer1.Zoom(1)
                            Else
                                cyrReporte24.PrintToPrinter(1, False, 0, 0)
                                Me.Close()
                            End If
                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                End Select

            ' Cashier audit. Besides the six standard parameters it sends Cobrado, the cashier
            ' number and name, six d-parameters and the cash figures that follow.
            Case 25 'auditoria de cuentas de cajera - cajeros
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte25.SetDataSource(datTabla)

                    cyrReporte25.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    ' The title takes mNumTar, while NumCaj and NomCaj below take mNumCms and
                    ' mNomCms, so header and body can show different numbers if those values
                    ' differ.
                    cyrReporte25.SetParameterValue("Titulo", "AUDITORIA DE CAJERO " & mNumTar)
                    cyrReporte25.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte25.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte25.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte25.SetParameterValue("Mensaje", mMsg)
                    cyrReporte25.SetParameterValue("Cobrado", mdecTotCob)
                    cyrReporte25.SetParameterValue("NumCaj", mNumCms)
                    cyrReporte25.SetParameterValue("NomCaj", mNomCms)
                    ' These six values are passed through as they are. This method does no
                    ' arithmetic on them, so any totals or differences come from the report
                    ' layout.
                    cyrReporte25.SetParameterValue("d91", mdec91)
                    cyrReporte25.SetParameterValue("d92", mdec92)
                    cyrReporte25.SetParameterValue("d93", mdec93)
                    cyrReporte25.SetParameterValue("d94", mdec94)
                    cyrReporte25.SetParameterValue("d98", mdec98)
                    cyrReporte25.SetParameterValue("d99", mdec99)
                    ' EfecNet, dlls, Pesos, Tc, EntEfe and SalEfe are likewise passed unchanged.
                    ' Any conversion between currencies with the Tc value happens in the layout,
                    ' not here.
                    cyrReporte25.SetParameterValue("EfecNet", mdecEfeNet)
                    cyrReporte25.SetParameterValue("dlls", mDlls)
                    cyrReporte25.SetParameterValue("Pesos", mPesos)
                    cyrReporte25.SetParameterValue("Tc", mTc)
                    cyrReporte25.SetParameterValue("EntEfe", mdecEntEfe)
                    cyrReporte25.SetParameterValue("SalEfe", mdecSalEfe)

                    cyrReporte25.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte25
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte25.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            Case 26 'propinas por mesero
                Try
                    Try
                        ' Calling Trim on a Nothing string throws, and the inner Catch turns that
                        ' case into an empty string. This way the percent message below never
                        ' fails and the outer Try never sees the error.
                        mPorPro = mPorPro.Trim
                    Catch ex As Exception
                        mPorPro = ""
                    End Try

                    davCdx = modDataView
                    ' Binds the result of DataView.ToTable directly, as cases 20 and 27 do,
                    ' instead of copying rows one by one.
                    datTabla = davCdx.ToTable()

                    cyrReporte26.SetDataSource(datTabla)

                    cyrReporte26.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte26.SetParameterValue("Titulo", "CORTE POR MESERO")
                    cyrReporte26.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte26.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte26.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte26.SetParameterValue("Mensaje", mMsg)
                    ' The percent message appends a percent sign to the trimmed value. An mPorPro
                    ' of  10  gives 10%, and Nothing gives just %.
                    cyrReporte26.SetParameterValue("MsgPor", mPorPro & "%")

                    cyrReporte26.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte26
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte26.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try


            ' Same steps and parameters as case 20, but with the cyrPropDet2 layout. The data
            ' again comes from DataView.ToTable.
            Case 27 'propinas detallado
                Try
                    davCdx = modDataView
                    datTabla = davCdx.ToTable

                    cyrReporte27.SetDataSource(datTabla)

                    cyrReporte27.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte27.SetParameterValue("Titulo", "PROPINAS  POR  MESERO  " & modTar)
                    cyrReporte27.SetParameterValue("Tarjeta", "9999 VENTAS")
                    cyrReporte27.SetParameterValue("Terminal", "t" & modPos & "  L" & modLoc)
                    cyrReporte27.SetParameterValue("FechaVenta", "Ventas del día " & mdatVta.ToShortDateString)
                    cyrReporte27.SetParameterValue("Mensaje", mMsg)
                    ' As in case 20, the waiter number and name parameters come from mNumTar and
                    ' mNomTar, and the cashier from mCaj.
                    cyrReporte27.SetParameterValue("NumMro", mNumTar)
                    cyrReporte27.SetParameterValue("NomMro", mNomTar)
                    cyrReporte27.SetParameterValue("Cajero", mCaj)

                    cyrReporte27.PrintOptions.PrinterName = modImpn
                    If mExhImp = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte27
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte27.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

        End Select
        ' Every branch catches its own exceptions, so this reset is reached in all cases, even
        ' after a failed report.
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub Crear_Pdf()
    End Sub

    ''' <summary>
    ''' Builds datTabla as an independent table holding only the rows modDataView exposes, in the
    ''' view's current sort order. For example, a view filtered to 3 of 10 rows gives a three-row
    ''' table in that order. The report is bound to this copy, not to the view itself.
    ''' </summary>
    Private Sub Convierte_DataView_en_Tabla()
        Dim datRow As DataRow
        ' Clone copies the source table's columns and constraints but no rows. The new table
        ' therefore has the same schema that the report fields expect, even when the view is
        ' empty.
        datTabla = davCdx.Table.Clone
        ' When the view is empty, Count - 1 is -1, so the loop never runs and the report gets a
        ' table with no rows.
        For intI = 0 To davCdx.Count - 1
            ' Each DataRowView wraps a row of the underlying table. Reading Row gets that table
            ' row so it can be imported.
            datRow = davCdx.Item(intI).Row
            ' ImportRow copies the row's values and row state into the new table. Because Clone
            ' also copies constraints, a row whose primary key is already present would make this
            ' call throw, and the calling case's Catch would report it.
            datTabla.ImportRow(datRow)
        Next
    End Sub


    ''' <summary>
    ''' Restyles CrystalReportViewer1 by walking its child controls. It hides the status bar and
    ''' shrinks the tabs of the page view's tab control so they no longer show. Controls are matched
    ''' by upper-cased type name, so the result depends on the viewer containing children whose
    ''' types are named PageView and StatusBar.
    ''' </summary>
    Private Sub ConfiguraReporte()
        Dim oView As CrystalDecisions.Windows.Forms.PageView
        Dim objeto As Object
        Dim tabCtrl As New TabControl
        Dim strObjeto As String

        For Each objeto In CrystalReportViewer1.Controls
            ' Upper-casing the type name makes the comparisons below match whatever capitalization
            ' the type name uses.
            strObjeto = UCase(objeto.GetType().Name)
            If strObjeto = "PAGEVIEW" Then
                oView = CType(objeto, CrystalDecisions.Windows.Forms.PageView)
                ' Assumes the page view's first child is a TabControl. If it is not, CType throws
                ' InvalidCastException, and nothing in this method catches it.
                tabCtrl = CType(oView.Controls(0), TabControl)
            ElseIf strObjeto = "STATUSBAR" Then
                ' Hides the viewer's own status bar.
                CType(objeto, StatusBar).Visible = False
            End If
        Next

        ' If no PAGEVIEW child was found, tabCtrl is still the detached TabControl created when it
        ' was declared, so these settings change nothing on screen.
        With tabCtrl
            .ItemSize = New System.Drawing.Size(0, 1)  'Colocar valores para ocultar los tabs
            .SizeMode = TabSizeMode.Fixed   'Para lograr que el tamaño de ItemSize tenga efectos
            .Appearance = TabAppearance.Buttons  'Elimina el borde que rodea a cada tab
        End With
    End Sub

End Class
