' Exposes the Crystal Reports definition embedded as cyrPropinas2.rpt through typed properties for
' its sections and parameters. Each property forwards to ReportClass collections at a hard-coded
' zero-based index, so nothing is cached or stored here. Those indices are only correct while the
' .rpt keeps the same order of sections and parameters, so edits to either side must be mirrored
' on the other.
Imports System.ComponentModel

''' <summary>
''' The base ReportClass does all of the report handling; this subclass only pins down the resource
''' names and adds named shortcuts.
''' </summary>
Public Class cyrPropinas2
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    ''' <summary>
    ''' The returned value must equal the manifest name under which the build embeds the .rpt, made
    ''' of the root namespace and then the file name.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "LanriVio.cyrPropinas2.rpt"
        End Get
        Set(ByVal value As String)
            '这个属性是只读的.
        End Set
    End Property

    ''' <summary>
    ''' The setter ignores its argument, so reading this property always returns True whatever was
    ''' assigned.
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
    ''' This is the file name alone, which must stay consistent with the end of FullResourceName.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "cyrPropinas2.rpt"
        End Get
        Set(ByVal value As String)
            '不允许修改
        End Set
    End Property

#Region "Report Sections"

    ''' <summary>
    ''' Hidden from the property grid and from designer serialization, so it is only reached from
    ''' code.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Sections are addressed by position: indices 0 through 4 back Section1 through
            ' Section5.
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
    ''' Each parameter property returns the entry at a fixed position in ParameterFields, so the
    ''' name of the accessor says nothing about the parameter's name in the .rpt.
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

    ''' <summary>
    ''' Index 7 here is MsgPor, while cyrPropinas has Cobrado at the same position. Code that fills
    ''' parameters by index therefore puts different data into the two reports, so it is better to
    ''' go through the named accessor.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_MsgPor() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(7)
        End Get
    End Property

#End Region

End Class
