Imports System.IO
Imports Xunit

''' <summary>
''' The jobs of the part, from the helper through wOAPI and the wrappers to the stand-in program, which
''' each test starts in this process (one class, so the tests run one after another).
''' </summary>
Public Class Perform3Dv1Tests
    ''' <summary>
    ''' This ProgID is used both to attach by process id and to find the active object.
    ''' </summary>
    Private Const ProgID As String = "ZENLELIX.Perform3D.API.Pf3DObject"
    Private ReadOnly m_Helper As cHelper = New Helper()
    ''' <summary>
    ''' The program runs inside the test process, so its process id is this process's own.
    ''' </summary>
    Private ReadOnly m_Pid As Integer = Process.GetCurrentProcess().Id

    ''' <summary>Starts the program in this process and attaches to it by its process id.</summary>
    Private Function Start() As cOAPI
        ' ExecuteAssembly runs the program's entry point synchronously in this AppDomain, so the
        ' attach below runs only after that entry point has returned.
        AppDomain.CurrentDomain.ExecuteAssembly(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Perform3D.exe"))
        Return m_Helper.GetObjectProcess(ProgID, m_Pid)
    End Function

    ''' <summary>
    ''' Each call starts the program again; 0 is the success code that these tests assert for every
    ''' call.
    ''' </summary>
    Private Function NewModel() As cStructureModel
        Dim model = Start().StructureModel
        Assert.Equal(0, model.StartNewModel("Frame", "Test frame", eLengthUnit.m, eForceUnit.kN, 9.81))
        Return model
    End Function

    <Fact>
    Public Sub HelperByProgIDAttachesToTheProgram()
        ' The helper is created through COM by its ProgID before the program is started, and it
        ' still finds the program once it runs.
        Dim helper = DirectCast(CreateObject("Perform3Dv1.Helper"), cHelper)
        Start()
        Assert.NotNull(helper.GetObjectProcess(ProgID, m_Pid))
    End Sub

    <Fact>
    Public Sub GetObjectProcessAndGetObjectReachTheRunningProgram()
        Dim api = Start()
        ' No program is registered under the next process id, so the lookup gives Nothing rather
        ' than the running one.
        Assert.Null(m_Helper.GetObjectProcess(ProgID, m_Pid + 1))
        api.StructureModel.StartNewModel("Attached", "")
        ' Once set as active, the program is found by ProgID alone, and GetCurrentInformation
        ' returns the name given to StartNewModel.
        api.SetAsActiveObject()
        Assert.Equal("Attached", m_Helper.GetObject(ProgID).GetCurrentInformation())
    End Sub

    <Fact>
    Public Sub MissingOrTooOldProgramFileGivesNothing()
        ' A fresh GUID file name guarantees that the file does not exist.
        Dim missing = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".exe")
        Dim tooOld = GetType(Helper).Assembly.Location ' product version 1.0.0, below 10.0.0
        Assert.Null(m_Helper.CreateObject(missing))
        Assert.Null(m_Helper.CreateObject(tooOld))
        ' The environment variable <ProgID with _>_PATH names the program; these ProgIDs are not
        ' in the registry, so the lookup ends with the file and version checks.
        Environment.SetEnvironmentVariable("Perform3Dv1_Tests_Missing_PATH", missing)
        Environment.SetEnvironmentVariable("Perform3Dv1_Tests_Old_PATH", tooOld)
        ' "Perform3Dv1.Tests.Missing" maps to Perform3Dv1_Tests_Missing_PATH, so each lookup lands
        ' on the file set just above.
        Assert.Null(m_Helper.CreateObjectProgID("Perform3Dv1.Tests.Missing"))
        Assert.Null(m_Helper.CreateObjectProgID("Perform3Dv1.Tests.Old"))
    End Sub

    <Fact>
    Public Sub ProgramThatExitsBeforeItIsReadyGivesNothing()
        ' Under Mono a named event is not shared between processes, so the program the helper
        ' starts fails to open the ready event and exits without setting it.
        Dim program = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Perform3D.exe")
        ' CreateObject runs on a worker thread so the 30-second Wait can bound it; if the helper
        ' kept waiting, the test fails instead of hanging.
        Dim launch = Task.Run(Function() m_Helper.CreateObject(program))
        Assert.True(launch.Wait(30000), "the helper still waits for a program that has exited")
        Assert.Null(launch.Result)
    End Sub

    <Fact>
    Public Sub VersionNumbers()
        Dim file = FileVersionInfo.GetVersionInfo(GetType(Helper).Assembly.Location)
        ' The helper's version is the file's major part plus minor/1000; file version 1.2 gives
        ' 1.002, since VB's / divides in floating point.
        Assert.Equal(file.FileMajorPart + file.FileMinorPart / 1000, m_Helper.GetOAPIVersionNumber())
        Assert.Equal(1.0, Start().GetOAPIVersionNumber())
    End Sub

    <Fact>
    Public Sub Session()
        Dim api = Start()
        ' The opened model's name and folder appear first in the recent lists.
        Assert.Equal(0, api.ApplicationStart())
        Assert.Equal(0, api.StructureModel.OpenExistingModel("Tower", Path.GetTempPath()))
        Dim count As Integer, names() As String = Nothing, folders() As String = Nothing
        api.GetRecentStructureNames(count, names)
        Assert.Equal("Tower", names(0))
        api.GetRecentStructureFolders(count, folders)
        Assert.Equal(Path.GetTempPath(), folders(0))

        api.SetAsActiveObject()
        Assert.NotNull(m_Helper.GetObject(ProgID))
        ' After UnsetAsActiveObject, GetObject finds nothing, and after ApplicationExit even the
        ' lookup by process id gives Nothing.
        api.UnsetAsActiveObject()
        Assert.Null(m_Helper.GetObject(ProgID))
        Assert.Equal(0, api.ApplicationExit())
        Assert.Null(m_Helper.GetObjectProcess(ProgID, m_Pid))
    End Sub

    <Fact>
    Public Sub Model()
        Dim model = NewModel()
        Dim name As String = Nothing, version As String = Nothing, level As String = Nothing, number As Double
        Assert.Equal(0, model.GetProgramInfo(name, version, level))
        Assert.Equal({"Perform3D", "10.0.0"}, {name, version})
        ' GetVersion turns "10.0.0" into the number 10.0.
        model.GetVersion(version, number)
        Assert.Equal(10.0, number)

        Dim node As Integer
        model.Nodes.AddNode(0, 0, 0, node)
        Dim missing = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        ' Opening a missing folder fails, and the node added before is still counted, so a failed
        ' open leaves the current model as it was.
        Assert.Equal(CInt(eReturnCode.UnspecifiedError), model.OpenExistingModel("NoSuchModel", missing))
        Assert.Equal(1, model.Nodes.NumberNodes())
    End Sub

    <Fact>
    Public Sub NodesAreAddedAndReadBack()
        Dim nodes = NewModel().Nodes
        Dim first, second As Integer
        nodes.AddNode(0, 0, 0, first)
        nodes.AddNode(4, 0, 3, second)
        Dim count As Integer, names() As String = Nothing, x() As Double = Nothing, y() As Double = Nothing, z() As Double = Nothing
        nodes.GetNodes(count, names, x, y, z)
        Assert.Equal(2, count)
        Assert.Equal({0.0, 4.0}, x)
        Assert.Equal({0.0, 3.0}, z)

        Dim restraints() As Boolean = {True, True, True, False, False, False}, read() As Boolean = Nothing
        ' The six restraint flags read back unchanged.
        nodes.SetNodeRestraints(first, restraints)
        nodes.GetNodeRestraints(first, read)
        Assert.Equal(restraints, read)
        Assert.Equal(0, nodes.DeleteNode(first))
        Dim numbers() As Integer = Nothing
        nodes.GetNodeNumbers(count, numbers)
        Assert.Equal({second}, numbers)
        ' Deleting a node that is already gone returns UnspecifiedError instead of 0.
        Assert.Equal(CInt(eReturnCode.UnspecifiedError), nodes.DeleteNode(first))
    End Sub

    <Fact>
    Public Sub Constraints()
        Dim model = NewModel()
        Dim node, index As Integer
        model.Nodes.AddNode(0, 0, 3, node)
        Dim constraints = model.Constraints
        ' The new set's index comes back through index; the set is then found by its name "Floor".
        Assert.Equal(0, constraints.AddNewConstraintSet("Floor", eConstraintType.HorizontalRigidFloor, index, {True, True, False, False, False, True}))
        Assert.Equal(0, constraints.AddNodesToConstraint("Floor", {node}))
        Assert.Equal(1, constraints.NumberConstraintSets())
        Assert.Equal(0, constraints.DeleteConstraintSet("Floor"))
        Assert.Equal(0, constraints.NumberConstraintSets())
    End Sub

    <Fact>
    Public Sub Masses()
        Dim model = NewModel()
        Dim node, index As Integer
        model.Nodes.AddNode(0, 0, 3, node)
        Dim masses = model.Masses
        masses.AddNewMassPattern("Dead", index)
        Assert.Equal(1, masses.NumberMassPatterns())
        ' The mass values come as six numbers for the node, added to pattern "Dead".
        Assert.Equal(0, masses.AddMasstoNode(node, "Dead", {1.0, 1.0, 0, 0, 0, 0}, 0, eMassOption.Add, eMassType.Mass))
        Assert.Equal(0, masses.DeleteMassPattern("Dead"))
        Assert.Equal(0, masses.NumberMassPatterns())
    End Sub

    <Fact>
    Public Sub Groups()
        Dim groups = NewModel().Groups
        Dim index As Integer, numbers() As Integer = Nothing
        groups.AddNewElementGroup("Beams", 0.001, eElementType.Beam, eNLGeomType.None, index)
        ' With eElementGroupNodes.Two, the array {1, 2} gives one element, which is why the
        ' renamed group holds a single number.
        Assert.Equal(0, groups.AddElement({1, 2}, "Beams", eElementGroupNodes.Two))
        Assert.Equal(0, groups.RenameElementGroup("Beams", "Girders"))
        groups.GetAllGroupElements("Girders", numbers)
        Assert.Single(numbers)
        Assert.Equal(0, groups.DeleteElement("Girders", numbers(0)))
        Assert.Equal(0, groups.DeleteElementGroup("Girders"))
        Assert.Equal(0, groups.NumberGroups())
    End Sub

    <Fact>
    Public Sub ElementsAndTheirPerTypeData()
        Dim model = NewModel()
        Dim group, bars, first, bar As Integer
        model.Groups.AddNewElementGroup("Columns", 0, eElementType.Column, eNLGeomType.Pdelta, group)
        model.Groups.AddNewElementGroup("Bars", 0, eElementType.SimpleBar, eNLGeomType.None, bars)
        Dim elements = model.Elements
        ' A count of 2 adds two elements numbered one after the other, with first the lower, as
        ' the numbers read back show.
        Assert.Equal(0, elements.AddElement(2, eElementType.Column, group, 1, {1, 2}, first))
        elements.AddElement(1, eElementType.SimpleBar, bars, 0, {3, 4}, bar)
        Dim count As Integer, numbers() As Integer = Nothing
        elements.GetElementNumbers(count, numbers)
        Assert.Equal({first, first + 1, bar}, numbers)
        ' CurrentElementNumber picks the element that the next three settings apply to. The order
        ' is element, then component group type, then component type, then property set.
        elements.CurrentElementNumber = first + 1
        elements.ComponentGroupType = eElementComponentGroupType.Compound
        elements.ComponentType = eElementCompoundComponentType.FrameMemberCompoundComponent
        elements.PropertySet = 1
        elements.CurrentElementNumber = bar
        elements.ComponentGroupType = eElementComponentGroupType.CrossSection
        elements.ComponentType = eElementCrossSectionComponentType.BarNonstandardSection
        elements.PropertySet = 2

        Dim frame = elements.FrameElement
        Assert.Equal("wElementDataBeamColumnBraceOtherFrameX", frame.GetType().Name)
        Assert.Equal(1, frame.NumberProperties())
        Dim groups() As String = Nothing, names() As String = Nothing, types() As String = Nothing, properties() As String = Nothing
        ' Only the second column element has properties set, so one row comes back. The type text
        ' joins the component group type name with a number, and the property is the set number as
        ' text.
        frame.PropertyParameters(count, groups, names, types, properties)
        Assert.Equal(1, count)
        Assert.Equal({"Columns", CStr(first + 1), "Compound 2", "1"}, {groups(0), names(0), types(0), properties(0)})
        elements.SimpleBarElement.PropertyParameters(count, groups, names, types, properties)
        Assert.Equal(1, count)
        Assert.Equal({"Bars", CStr(bar), "CrossSection 1", "2"}, {groups(0), names(0), types(0), properties(0)})
    End Sub

    <Fact>
    Public Sub MaterialsCrossSectionsAndStrengthSections()
        Dim model = NewModel()
        Dim index, count As Integer, names() As String = Nothing
        model.Materials.AddElasticMaterialForShellorSlab("Slab", eForceUnit.kN, eLengthUnit.m, eElasticMaterialType.Isotropic, 30000000.0, 0.2, 0, 0, 0, 0, index)
        model.Materials.GetAllElasticMaterialForShellorSlab(count, names)
        Assert.Equal({"Slab"}, names)
        model.CrossSections.AddBeamStandardSteelSection("W14", eForceUnit.kN, eLengthUnit.m, "sections.txt", "W14X90", index)
        model.CrossSections.GetAllBeamStandardSteelSection(count, names)
        Assert.Equal({"W14"}, names)
        model.StrengthSections.AddNewAxialStrengthSection("Axial", eForceUnit.kN, eLengthUnit.m, {100.0}, {1.0}, {1.0}, index)
        model.StrengthSections.GetAxialStrengthSection(count, names)
        Assert.Equal({"Axial"}, names)
    End Sub

    <Fact>
    Public Sub InelasticElasticAndCompoundComponents()
        Dim model = NewModel()
        Dim index, count As Integer, names() As String = Nothing
        model.InelasticComponents.AddNewConcreteStrut("Strut", eForceUnit.kN, eLengthUnit.m, "C30", 0.04, index)
        model.InelasticComponents.GetAllAddNewConcreteStruts(count, names)
        Assert.Equal({"Strut"}, names)
        model.ElasticComponents.AddPMVLinearRelease("Pin", eForceUnit.kN, eLengthUnit.m, {False, True}, {0.0, 0.0}, index)
        model.ElasticComponents.GetAllPMVLinearRelease(count, names)
        Assert.Equal({"Pin"}, names)
        model.CompoundComponents.AddFluidDamperCompoundComponent("Damper", eForceUnit.kN, eLengthUnit.m, "VBar", "Bar", index)
        model.CompoundComponents.GetAllFluidDamperCompoundComponent(count, names)
        Assert.Equal({"Damper"}, names)
    End Sub

    <Fact>
    Public Sub AnalysisResults()
        Dim results = NewModel().Results
        ' An analysis series and case that do not exist give UnspecifiedError.
        Assert.Equal(CInt(eReturnCode.UnspecifiedError), results.SelectAnalysisSeriesAnalysisCaseForOutput(99, 99))
        ' The outputs start at -7, so the check shows that a failed read writes 0 into rows and
        ' columns and returns an empty array.
        Dim rows = -7, columns = -7, values() As String = Nothing
        Assert.Equal(CInt(eReturnCode.UnspecifiedError), results.Read01NodalDisplacements(rows, columns, values))
        Assert.Equal({0, 0}, {rows, columns})
        Assert.Empty(values)
    End Sub

    <Fact>
    Public Sub WrappersAreBuiltOnceAndKept()
        Dim api = Start()
        Dim model = api.StructureModel
        ' Repeated reads return the same instance, so each wrapper is built once and kept.
        Assert.Same(model, api.StructureModel)
        Assert.Same(model.Nodes, model.Nodes)
        Assert.Same(model.Results, model.Results)
    End Sub

    ''' <summary>A wrapper member that needs the given API version.</summary>
    Friend Class wProbe
        Inherits cWrapper(Of cOAPI)
        Public Sub New(programVersion As Double)
            ' No API object is passed, so only the version checks can run.
            MyBase.New(Nothing, programVersion)
        End Sub
        Public Function NeedsMethod(version As Double) As Boolean
            Return CheckVersionMethod(version)
        End Function
        Public Function NeedsProperty(version As Double) As Boolean
            Return CheckVersionProperty(version)
        End Function
    End Class

    <Fact>
    Public Sub CheckVersionThrowsForMethodsAndFlagsPropertiesOfNewerVersions()
        ' The program is at version 1.001, so needs up to 1.001 pass and 1.002 is newer. A
        ' property flags it by returning True, while a method throws, and the message names it as
        ' cProbe.NeedsMethod, with c in place of the class's leading w.
        Dim probe As New wProbe(1.001)
        Assert.False(probe.NeedsMethod(1.001))
        Assert.False(probe.NeedsProperty(1.0))
        Assert.True(probe.NeedsProperty(1.002))
        Dim ex = Assert.Throws(Of Exception)(Sub() probe.NeedsMethod(1.002))
        Assert.Contains("cProbe.NeedsMethod", ex.Message)
    End Sub
End Class
