''' <summary>
''' A node of the tree the tables are listed in. eTreeNode names the branch a table belongs to.
''' </summary>
Public Class cTableTreeNode

    Public Enum eTreeNode
        ModelDefinition
        AnalysisResults
        DesignData
    End Enum

End Class
