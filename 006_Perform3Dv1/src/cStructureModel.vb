' Represents one structure model: it is started new or opened from a folder. Its nodes,
' constraints, masses, groups, elements, components, cross sections, materials, strength sections
' and results are then reached through read-only properties.
Imports System.Runtime.InteropServices

''' <summary>Interface for the structure model</summary>
<Guid("92CAE63E-7397-4A45-8901-F0B11C0E2DE9")>
Public Interface cStructureModel

    ''' <summary>
    ''' Omitted arguments give inch, kip and a GravityAcc of 386.4. Optional defaults are compiled
    ''' into each caller, so changing them here leaves already built callers on the old values.
    ''' </summary>
    <DispId(1)>
    Function StartNewModel(ByVal ModelName As String, ByVal ModelDescription As String, Optional ByVal LengthUnit As eLengthUnit = eLengthUnit.inch,
                           Optional ByVal ForceUnit As eForceUnit = eForceUnit.kip, Optional ByVal GravityAcc As Double = 386.4) As Integer

    <DispId(2)>
    Function OpenExistingModel(ByVal ModelName As String, ByVal ModelFolder As String) As Integer

    <DispId(3)>
    ReadOnly Property Nodes As cNodes

    <DispId(4)>
    ReadOnly Property Constraints As cConstraints

    <DispId(5)>
    ReadOnly Property Masses As cMasses

    <DispId(6)>
    ReadOnly Property Groups As cGroups

    <DispId(7)>
    ReadOnly Property Elements As cElements

    <DispId(8)>
    ReadOnly Property InelasticComponents As cInelasticComponents

    <DispId(9)>
    ReadOnly Property ElasticComponents As cElasticComponents

    <DispId(10)>
    ReadOnly Property CrossSections As cCrossSections

    <DispId(11)>
    ReadOnly Property Materials As cMaterials

    <DispId(12)>
    ReadOnly Property StrengthSections As cStrengthSections

    <DispId(13)>
    ReadOnly Property CompoundComponents As cCompoundComponents

    <DispId(14)>
    ReadOnly Property Results As cAnalysisResults

    <DispId(15)>
    Function GetProgramInfo(ByRef ProgramName As String, ByRef ProgramVersion As String, ByRef ProgramLevel As String) As Integer

    <DispId(16)>
    Function GetVersion(ByRef Version As String, ByRef VersionNumber As Double) As Integer

End Interface
