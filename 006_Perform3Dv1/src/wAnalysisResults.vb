''' <summary>
''' Exposes analysis-result reading through the cAnalysisResults interface by forwarding each call
''' to an inner object held by cWrapper. The constructor passes the raw object and a version to
''' cWrapper, which keeps the object only if it implements cAnalysisResults; otherwise ObjInner is
''' Nothing. Each member sends its arguments to the same member of the inner object, lets ByRef
''' outputs flow back, and returns the inner Integer unchanged. No member checks the version,
''' catches exceptions or enforces a call order, so the caller must keep any sequence the inner
''' object expects.
''' </summary>
Friend Class wAnalysisResults
    Inherits cWrapper(Of cAnalysisResults)
    Implements cAnalysisResults

    'Use one of these instead of New just to make it a leetle easier to copy in and out
    Friend Sub New(objInner As Object, version As Double)
        ' The version becomes OAPIVersionNumberGUI in cWrapper, but no member of this class reads
        ' it, so CheckVersionMethod never stops a call here.
        MyBase.New(objInner, version)
    End Sub

#Region "Friend Interface cAnalysisResults"
    ''' <summary>
    ''' Private, yet callable through any cAnalysisResults reference because Implements binds it to
    ''' the interface member; every method in the class is reached this way.
    ''' </summary>
    Private Function cAnalysisResults_InitializeAnalysisSeriesSelectionForOutput() As Integer Implements cAnalysisResults.InitializeAnalysisSeriesSelectionForOutput
        ' If the constructor received an object that does not implement cAnalysisResults, ObjInner
        ' is Nothing and this line raises a NullReferenceException instead of returning a code.
        Return ObjInner.InitializeAnalysisSeriesSelectionForOutput()
    End Function
    ''' <summary>
    ''' AnalysisSeriesIndex is forwarded without a range check, so only the inner object decides
    ''' whether an index is valid.
    ''' </summary>
    Private Function cAnalysisResults_SelectAnalysisSeriesModalCaseForOutput(AnalysisSeriesIndex As Integer) As Integer Implements cAnalysisResults.SelectAnalysisSeriesModalCaseForOutput
        Return ObjInner.SelectAnalysisSeriesModalCaseForOutput(AnalysisSeriesIndex)
    End Function
    ''' <summary>
    ''' The arguments keep their order, and the wrapper does not check that AnalysesCaseNumber fits
    ''' the series; the inner Integer is returned untouched for the caller to test.
    ''' </summary>
    Private Function cAnalysisResults_SelectAnalysisSeriesAnalysisCaseForOutput(AnalysisSeriesIndex As Integer, AnalysesCaseNumber As Integer) As Integer Implements cAnalysisResults.SelectAnalysisSeriesAnalysisCaseForOutput
        Return ObjInner.SelectAnalysisSeriesAnalysisCaseForOutput(AnalysisSeriesIndex, AnalysesCaseNumber)
    End Function
    ''' <summary>
    ''' Takes no arguments; any state it sets up lives in the inner object, because this wrapper
    ''' holds no fields of its own.
    ''' </summary>
    Private Function cAnalysisResults_InitializeResultReading() As Integer Implements cAnalysisResults.InitializeResultReading
        Return ObjInner.InitializeResultReading()
    End Function
    ''' <summary>
    ''' All three parameters are ByRef, and the inner member has the same signature, so whatever the
    ''' inner object writes to NumberRows, NumberColumns and Results reaches the caller directly; an
    ''' array the caller passes in is also visible to the inner object.
    ''' </summary>
    Private Function cAnalysisResults_Read01NodalDisplacements(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read01NodalDisplacements
        ' Results.Length is not compared with NumberRows times NumberColumns, and every cell
        ' arrives as a String, so parsing is left to the caller.
        Return ObjInner.Read01NodalDisplacements(NumberRows, NumberColumns, Results)
    End Function
    Private Function cAnalysisResults_Read02NodalVelocities(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read02NodalVelocities
        Return ObjInner.Read02NodalVelocities(NumberRows, NumberColumns, Results)
    End Function
    Private Function cAnalysisResults_Read03NodalAccelerationsAbs(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read03NodalAccelerationsAbs
        Return ObjInner.Read03NodalAccelerationsAbs(NumberRows, NumberColumns, Results)
    End Function
    ''' <summary>
    ''' Abs and Rel share the 03 prefix and one signature and differ only in the inner member
    ''' called, so swapping the calls would return the other quantity without any error.
    ''' </summary>
    Private Function cAnalysisResults_Read03NodalAccelerationsRel(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read03NodalAccelerationsRel
        Return ObjInner.Read03NodalAccelerationsRel(NumberRows, NumberColumns, Results)
    End Function
    ''' <summary>
    ''' Prefixes repeat across reads, for example 01 here and in Read01NodalDisplacements, so the
    ''' number alone does not identify a method.
    ''' </summary>
    Private Function cAnalysisResults_Read01SimpleBarResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read01SimpleBarResults
        Return ObjInner.Read01SimpleBarResults(NumberRows, NumberColumns, Results)
    End Function
    ''' <summary>
    ''' The three Read02 members take identical parameters, so the compiler cannot catch a mismatch;
    ''' keep each Implements clause paired with the call on the next line.
    ''' </summary>
    Private Function cAnalysisResults_Read02FrameComponentResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read02FrameComponentResults
        Return ObjInner.Read02FrameComponentResults(NumberRows, NumberColumns, Results)
    End Function
    Private Function cAnalysisResults_Read02FrameDeformationResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read02FrameDeformationResults
        Return ObjInner.Read02FrameDeformationResults(NumberRows, NumberColumns, Results)
    End Function
    Private Function cAnalysisResults_Read02FrameEndForceResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read02FrameEndForceResults
        Return ObjInner.Read02FrameEndForceResults(NumberRows, NumberColumns, Results)
    End Function
    Private Function cAnalysisResults_Read03PanelZoneResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read03PanelZoneResults
        Return ObjInner.Read03PanelZoneResults(NumberRows, NumberColumns, Results)
    End Function
    Private Function cAnalysisResults_Read04ShearWallResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read04ShearWallResults
        ' An exception thrown by the inner object reaches the caller directly, because nothing
        ' here turns it into a return code.
        Return ObjInner.Read04ShearWallResults(NumberRows, NumberColumns, Results)
    End Function
    Private Function cAnalysisResults_Read05GeneralWallResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read05GeneralWallResults
        Return ObjInner.Read05GeneralWallResults(NumberRows, NumberColumns, Results)
    End Function
    Private Function cAnalysisResults_Read06SlabShellResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read06SlabShellResults
        Return ObjInner.Read06SlabShellResults(NumberRows, NumberColumns, Results)
    End Function
    Private Function cAnalysisResults_Read07InfillPanelResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read07InfillPanelResults
        Return ObjInner.Read07InfillPanelResults(NumberRows, NumberColumns, Results)
    End Function
    Private Function cAnalysisResults_Read08SeismicIsolatorResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read08SeismicIsolatorResults
        Return ObjInner.Read08SeismicIsolatorResults(NumberRows, NumberColumns, Results)
    End Function
    Private Function cAnalysisResults_Read09BRBComponentResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read09BRBComponentResults
        Return ObjInner.Read09BRBComponentResults(NumberRows, NumberColumns, Results)
    End Function
    ''' <summary>
    ''' The component and summary variants of 09 and 10 are separate inner calls, and the wrapper
    ''' neither combines nor caches their rows.
    ''' </summary>
    Private Function cAnalysisResults_Read09BRBSummaryResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read09BRBSummaryResults
        Return ObjInner.Read09BRBSummaryResults(NumberRows, NumberColumns, Results)
    End Function
    Private Function cAnalysisResults_Read10FluidDamperComponentResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read10FluidDamperComponentResults
        Return ObjInner.Read10FluidDamperComponentResults(NumberRows, NumberColumns, Results)
    End Function
    Private Function cAnalysisResults_Read10FluidDamperSummaryResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read10FluidDamperSummaryResults
        Return ObjInner.Read10FluidDamperSummaryResults(NumberRows, NumberColumns, Results)
    End Function
    Private Function cAnalysisResults_Read11SupportSpringResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read11SupportSpringResults
        Return ObjInner.Read11SupportSpringResults(NumberRows, NumberColumns, Results)
    End Function
    Private Function cAnalysisResults_Read12DefGageBarResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read12DefGageBarResults
        Return ObjInner.Read12DefGageBarResults(NumberRows, NumberColumns, Results)
    End Function
    Private Function cAnalysisResults_Read12DefGageBeamResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read12DefGageBeamResults
        Return ObjInner.Read12DefGageBeamResults(NumberRows, NumberColumns, Results)
    End Function
    Private Function cAnalysisResults_Read12DefGageWallResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read12DefGageWallResults
        Return ObjInner.Read12DefGageWallResults(NumberRows, NumberColumns, Results)
    End Function
    ''' <summary>
    ''' The wrapper adds nothing specific to a series or mode, so an earlier selection made through
    ''' the Select methods affects this read only if the inner object keeps it.
    ''' </summary>
    Private Function cAnalysisResults_Read13AnalysisSeriesMass(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read13AnalysisSeriesMass
        Return ObjInner.Read13AnalysisSeriesMass(NumberRows, NumberColumns, Results)
    End Function
    Private Function cAnalysisResults_Read14ModalEffectiveMassFactor(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read14ModalEffectiveMassFactor
        Return ObjInner.Read14ModalEffectiveMassFactor(NumberRows, NumberColumns, Results)
    End Function
    ''' <summary>
    ''' This is the last forwarding member; every member added to cAnalysisResults needs a matching
    ''' method here, or the class will not compile.
    ''' </summary>
    Private Function cAnalysisResults_Read15ModalPeriods(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer Implements cAnalysisResults.Read15ModalPeriods
        Return ObjInner.Read15ModalPeriods(NumberRows, NumberColumns, Results)
    End Function
#End Region

End Class
