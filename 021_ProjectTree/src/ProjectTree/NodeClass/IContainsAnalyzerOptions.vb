' Gets or sets whether a node's analyzer is enabled.
Namespace ProjectTree.NodeClass
Public Interface IContainsAnalyzerOptions
    Property EnableAnalyzer() As Boolean
End Interface
End Namespace
