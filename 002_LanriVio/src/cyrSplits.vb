' Gives typed access to the Crystal Reports definition embedded as cyrSplits.rpt, with one
' property per section and per parameter. None of the properties computes anything; each reads
' ReportDefinition.Sections or DataDefinition.ParameterFields on the base ReportClass at a literal
' index. The class therefore depends on the .rpt keeping its sections and parameters in exactly
' this order.
Imports System.ComponentModel

''' <summary>
''' Behaviour for loading, setting data sources and exporting is inherited unchanged from
''' ReportClass.
''' </summary>
Public Class cyrSplits
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    ''' <summary>
    ''' This is the name the embedded .rpt receives in the assembly, the root namespace joined with
    ''' the file name. Changing either without updating this string breaks the match.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "LanriVio.cyrSplits.rpt"
        End Get
        Set(ByVal value As String)
            '这个属性是只读的.
        End Set
    End Property

    ''' <summary>
    ''' The value is fixed at True, and anything assigned through the setter is discarded.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            '这个属性是只读的.
        End Set
    End Property

    ''' <summary>
    ''' This is the bare file name of the report resource and must match the tail of
    ''' FullResourceName.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "cyrSplits.rpt"
        End Get
        Set(ByVal value As String)
            '不允许修改
        End Set
    End Property

#Region "Report Sections"

    ''' <summary>
    ''' The attributes hide this accessor from the designer's grid and from serialized designer
    ''' code.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Positions are zero-based, so Section3 reads index 2; five sections must exist for
            ' Section5 to resolve.
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

#End Region

#Region "Parameter Fields"

    ''' <summary>
    ''' Parameter access is positional. Parameter_Cobrado, for instance, reads index 7, the eighth
    ''' declared parameter, so adding a parameter ahead of it in the .rpt would make it return a
    ''' different field.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_NombreEmpresa() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Titulo() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(1)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_FechaVenta() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(2)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Tarjeta() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(3)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Hora() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(4)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Terminal() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(5)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Mensaje() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(6)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Cobrado() As CrystalDecisions.Shared.IParameterField
        Get
            ' Index 7 is the last accessor here, so this report is expected to declare eight
            ' parameters, numbered 0 to 7.
            Return Me.DataDefinition.ParameterFields(7)
        End Get
    End Property

#End Region

End Class
