Imports System.Collections.ObjectModel

Namespace UIInterfaces
    ''' <summary>
    ''' What holds reports (the project, a scenario, a ring set, a blast): its reports in order.
    ''' </summary>
    Public Interface IBinaryReportsCollection
        ReadOnly Property BinaryReports As ObservableCollection(Of BinaryReport)
    End Interface
End Namespace
