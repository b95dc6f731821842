' Stands in for the Crystal Reports runtime (report engine): a report keeps the rows and the
' parameters it is handed and renders them as plain text; "printing" writes that text to the
' file named by PrintOptions.PrinterName.
Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Inherits System.ComponentModel.Component

        Private mTabla As DataTable
        Private mNombres As New List(Of String)
        Private mValores As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Private mPrintOptions As New PrintOptions
        Private mReportDefinition As New ReportDefinition
        Private mDataDefinition As New DataDefinition(mNombres)

        Public Overridable Property ResourceName As String
        Public Overridable Property FullResourceName As String
        Public Overridable Property NewGenerator As Boolean

        Public Sub SetDataSource(ByVal dataTable As DataTable)
            mTabla = dataTable
        End Sub

        Public Sub SetDataSource(ByVal dataSource As Object)
            If TypeOf dataSource Is DataView Then
                mTabla = CType(dataSource, DataView).ToTable()
            ElseIf TypeOf dataSource Is DataSet Then
                ' Only the first table of a DataSet is kept, whereas Crystal binds all of the
                ' set's tables to the report.
                mTabla = CType(dataSource, DataSet).Tables(0)
            Else
                mTabla = CType(dataSource, DataTable)
            End If
        End Sub

        Public Sub SetParameterValue(ByVal name As String, ByVal val As Object)
            If Not mValores.ContainsKey(name) Then mNombres.Add(name)
            mValores(name) = val
        End Sub

        Public ReadOnly Property DataSource As DataTable
            Get
                Return mTabla
            End Get
        End Property

        Public ReadOnly Property ParameterValue(ByVal name As String) As Object
            Get
                If mValores.ContainsKey(name) Then Return mValores(name)
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property PrintOptions As PrintOptions
            Get
                Return mPrintOptions
            End Get
        End Property

        Public ReadOnly Property ReportDefinition As ReportDefinition
            Get
                Return mReportDefinition
            End Get
        End Property

        Public ReadOnly Property DataDefinition As DataDefinition
            Get
                Return mDataDefinition
            End Get
        End Property

        ' One "Name: value" line per parameter in the order set, then the column names and one
        ' line per row, values separated by " | ".
        Public Function ToText() As String
            Dim sb As New System.Text.StringBuilder
            For Each nombre As String In mNombres
                sb.Append(nombre & ": " & Convert.ToString(mValores(nombre)) & vbCrLf)
            Next
            If mTabla IsNot Nothing Then
                sb.Append(String.Join(" | ", mTabla.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)) & vbCrLf)
                For Each fila As DataRow In mTabla.Rows
                    sb.Append(String.Join(" | ", fila.ItemArray.Select(Function(v) Convert.ToString(v))) & vbCrLf)
                Next
            End If
            Return sb.ToString()
        End Function

        ' The printer name is taken as a file path; the file is overwritten.
        Public Sub PrintToPrinter(ByVal nCopies As Integer, ByVal collated As Boolean, ByVal startPageN As Integer, ByVal endPageN As Integer)
            ' The copies, collation and page-range arguments are ignored and one text copy is
            ' written. Crystal prints the requested copies and pages.
            System.IO.File.WriteAllText(mPrintOptions.PrinterName, ToText())
        End Sub
    End Class

    Public Class ReportClass
        Inherits ReportDocument
    End Class

    Public Class PrintOptions
        Public Property PrinterName As String
    End Class

    Public Class Section
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property Sections(ByVal index As Integer) As Section
            Get
                ' This stub gives a new empty Section whatever the index. Crystal returns the
                ' report's own section at that index.
                Return New Section
            End Get
        End Property
    End Class

    Public Class DataDefinition
        Private mNombres As List(Of String)

        Friend Sub New(ByVal nombres As List(Of String))
            mNombres = nombres
        End Sub

        ' The index-th parameter set so far (no name past the end).
        Public ReadOnly Property ParameterFields(ByVal index As Integer) As CrystalDecisions.Shared.IParameterField
            Get
                ' Crystal lists the parameters the report defines, set or not. This stub knows
                ' only names passed to SetParameterValue, in the order they were first set.
                Return New ParameterField(If(index < mNombres.Count, mNombres(index), Nothing))
            End Get
        End Property
    End Class

    Friend Class ParameterField
        Implements CrystalDecisions.Shared.IParameterField

        Private mName As String

        Public Sub New(ByVal name As String)
            mName = name
        End Sub

        Public ReadOnly Property Name As String Implements CrystalDecisions.Shared.IParameterField.Name
            Get
                Return mName
            End Get
        End Property
    End Class

End Namespace
