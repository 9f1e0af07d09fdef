Imports ZENLELIX.C2Interface.Structures

Namespace HeaderBlocks


    ''' <summary>
    ''' Base for unit conversion sections; it holds one sC2Units value for versioned subclasses to
    ''' fill.
    ''' </summary>
    Public MustInherit Class cC2HeaderBlock_UnitConversionData
        Inherits cC2HeaderBlock

#Region "Variables"

        'The Units Data
        Public UnitsData As sC2Units

#End Region 'Variables

#Region "Constructors"

        ''' <summary>
        ''' Creates a new header block with a specified version number. This
        ''' function is not accessible but rather will be called from a
        ''' respective factory function.
        ''' </summary>
        ''' <param name="inBlockGenerationData"></param>
        ''' <param name="inVersionMinor"></param>
        ''' <remarks></remarks>
        Protected Sub New(ByVal inBlockGenerationData As Factory.cHeaderBlockGenerationData, ByVal inVersionMinor As Factory.cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)

            ' Assigned here so UnitsData is set before any subclass parses into it.
            UnitsData = New sC2Units

        End Sub

#End Region 'Constructors

    End Class

End Namespace
