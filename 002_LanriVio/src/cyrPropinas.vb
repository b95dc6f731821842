' Wraps the Crystal Reports definition embedded as cyrPropinas.rpt in a strongly typed class, so
' callers can reach its sections and parameters by name. Every accessor reads a collection on the
' base ReportClass at a fixed position and keeps no state of its own. The positions must follow
' the order of sections and parameters stored in the .rpt, so the report file and these indices
' have to be changed together.
Imports System.ComponentModel

''' <summary>
''' Loading, data binding, printing and export all come from ReportClass; this class only overrides
''' three properties and adds indexed accessors on top.
''' </summary>
Public Class cyrPropinas
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    ''' <summary>
    ''' The getter returns the report's manifest name, which is the root namespace followed by the
    ''' file name, so it must match the resource name the build gives the .rpt.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "LanriVio.cyrPropinas.rpt"
        End Get
        Set(ByVal value As String)
            '这个属性是只读的.
        End Set
    End Property

    ''' <summary>
    ''' The getter always yields True and the setter throws the assigned value away, so the flag
    ''' cannot be changed from outside.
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
    ''' This is the short form of the same name, with no namespace prefix, so it must agree with the
    ''' suffix of FullResourceName.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "cyrPropinas.rpt"
        End Get
        Set(ByVal value As String)
            '不允许修改
        End Set
    End Property

#Region "Report Sections"

    ''' <summary>
    ''' These two attributes hide the property from the designer's property grid and keep the
    ''' designer from writing it out, so only code can reach it.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The lookup is zero-based, so Section1 maps to index 0 and Section5 to index 4; the
            ' report must keep at least five sections in this order.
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
    ''' Parameters are looked up by position in DataDefinition.ParameterFields, not by name. For
    ''' example, Parameter_Hora reads index 4, the fifth parameter in the .rpt, so inserting or
    ''' reordering one shifts every later accessor onto a different field.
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
            Return Me.DataDefinition.ParameterFields(7)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Cajero() As CrystalDecisions.Shared.IParameterField
        Get
            ' Index 8 is the highest used here, so this report must declare nine parameters, one
            ' more than cyrSplits and cyrTransf.
            Return Me.DataDefinition.ParameterFields(8)
        End Get
    End Property

#End Region

End Class
