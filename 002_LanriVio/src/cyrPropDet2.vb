' Typed wrapper over the embedded cyrPropDet2.rpt, laid out index for index like cyrPropDet. It
' exposes five sections at positions 0 to 4 and eleven parameter fields at 0 to 10, each reached
' by position through the base ReportClass definitions. The name overrides fix which resource
' loads and ignore writes. CachedcyrPropDet2 builds these instances, and any change to the order
' of sections or parameters in the .rpt must be mirrored in the indexes here.
Imports System.ComponentModel

Public Class cyrPropDet2
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    ''' <summary>
    ''' Plain file name of the .rpt; the empty setter keeps it fixed.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "cyrPropDet2.rpt" 
        End Get
        Set
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Always true; writes are discarded.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return true
        End Get
        Set
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Must equal the namespace plus the file name of the embedded resource. Renaming LanriVio or
    ''' the .rpt without updating this string stops the report from loading.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "LanriVio.cyrPropDet2.rpt" 
        End Get
        Set
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Browsable(False) hides this from the property grid, and Hidden stops the designer from
    ''' writing it into generated code. The section comes from the loaded report instead.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get 
            ' Zero-based lookup: Section1 is the first section of the report definition.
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
            ' Section4 reads Sections(3); the names run one ahead of the indexes throughout.
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get 
            ' The highest section index used is 4, so a .rpt with fewer than five sections leaves
            ' this accessor without a target.
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_NombreEmpresa() As CrystalDecisions.Shared.IParameterField
        Get
            ' Parameters are taken by position in DataDefinition.ParameterFields, not by name, so
            ' NombreEmpresa must remain first in the .rpt.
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
            ' Index 2. With Titulo at 1 and NombreEmpresa at 0, this order matches every report
            ' class shown.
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
            ' Terminal at 5 and Mensaje at 6 keep the same slots as in cyrPropDet.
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
            ' Cobrado at 7 is the last parameter that cyrCortYdesc also has. The positions after
            ' it exist only in the longer reports.
            Return Me.DataDefinition.ParameterFields(7)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_NumMro() As CrystalDecisions.Shared.IParameterField
        Get
            ' NumMro at 8 and NomMro at 9 match cyrCmsMroDet2 and cyrPropDet.
            Return Me.DataDefinition.ParameterFields(8)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_NomMro() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(9)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Cajero() As CrystalDecisions.Shared.IParameterField
        Get
            ' Cajero at index 10 is the eleventh parameter and the highest index read in this
            ' class.
            Return Me.DataDefinition.ParameterFields(10)
        End Get
    End Property

End Class
