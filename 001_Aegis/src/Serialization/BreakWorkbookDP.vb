' Turns a whole workbook into a serializable package and back. GetDataPackage copies the
' workbook's comments, user and tab layout, plus its file-header fields, and runs both the active
' and the removed controller collections through SerializeModels, which picks a package class by
' controller type. LoadFromDataPackage builds a new workbook, recreates its file header, then
' fills both collections through DeserialzeModels, which picks the loader by package type. The two
' type lists must stay in step: a controller type handled on one side but not the other is lost on
' a save and reload.
Imports System.Collections.ObjectModel
Imports Aegis.Serialization
Imports UUBase.FileResource.Serialization
Imports UUBase.Serialization
Imports UUBase.Utilities

Namespace Serialization
Public Class BreakWorkbookDP

    Public Property TabLayoutDefinition As String
    ''' <summary>
    ''' Holds mixed package subclasses; each element's concrete type decides which loader rebuilds
    ''' it.
    ''' </summary>
    Public Property Calculators As List(Of AbstractMetaDataDP)
    ''' <summary>
    ''' Serialized and reloaded separately, into RemovedControllers rather than the active
    ''' Controllers.
    ''' </summary>
    Public Property RemovedCalculators As List(Of AbstractMetaDataDP)

    Public Property WorkbookComments As String
    Public Property CurrentUser As String


#Region "Header Properties"

    Public Property CreatedBy As String
    Public Property DateCreated As DateTime
    Public Property LastModified As DateTime
    Public Property LastOpened As DateTime

#End Region


    Public Shared Function GetDataPackage(ByVal wb As BreakWorkbook) As BreakWorkbookDP
        Dim toReturn As BreakWorkbookDP

        Dim temp As BreakWorkbookDP

        ' A Nothing workbook yields a Nothing package.
        If wb Is Nothing Then
            toReturn = Nothing
        Else
            '   Serialize  everything
            temp = New BreakWorkbookDP()
            temp.Calculators = New List(Of AbstractMetaDataDP)
            SerializeModels(wb.Controllers, temp.Calculators)

            temp.RemovedCalculators = New List(Of AbstractMetaDataDP)
            SerializeModels(wb.RemovedControllers, temp.RemovedCalculators)

            temp.WorkbookComments = wb.WorkbookInfo
            temp.CurrentUser = wb.CurrentUser
            temp.TabLayoutDefinition = wb.TabLayoutDefinition

            '   Serialize header data
            temp.CreatedBy = wb.CurrentWorkbookFileHeader.Owner
            temp.DateCreated = wb.CurrentWorkbookFileHeader.CreatedDate
            temp.LastModified = wb.CurrentWorkbookFileHeader.LastModified
            temp.LastOpened = wb.CurrentWorkbookFileHeader.LastOpened

            toReturn = temp
        End If

        Return toReturn
    End Function
    Public Shared Function LoadFromDataPackage(ByVal wb As BreakWorkbookDP) As BreakWorkbook
        '  return a new work bench
        Dim toReturn As BreakWorkbook

        Dim tempWb As BreakWorkbookDP
        Dim newWorkbook As BreakWorkbook

        If wb Is Nothing Then
            toReturn = Nothing
        Else
            tempWb = wb
            newWorkbook = New BreakWorkbook(tempWb.WorkbookComments, tempWb.CurrentUser, tempWb.TabLayoutDefinition)
            ' The header constructor takes LastModified before DateCreated, the reverse of the
            ' property order here, so the arguments must not be reordered to match the properties.
            newWorkbook.CurrentWorkbookFileHeader = New BreakFileHeader("", tempWb.CreatedBy, tempWb.LastModified, tempWb.DateCreated, tempWb.LastOpened, String.Empty)
            ' Controllers are added in the order they were saved.
            DeserialzeModels(tempWb.Calculators, newWorkbook.Controllers)
            DeserialzeModels(tempWb.RemovedCalculators, newWorkbook.RemovedControllers)

            toReturn = newWorkbook
        End If

        Return toReturn
    End Function

    ''' <summary>
    ''' Each If is tested on its own rather than as ElseIf, so if one controller matched two listed
    ''' types, the later call would set toAdd. A controller of an unlisted type leaves toAdd as
    ''' Nothing and is skipped, so it is absent after a reload.
    ''' </summary>
    Private Shared Sub SerializeModels(ByVal items As ObservableCollection(Of AbstractBaseController), ByRef calculators As List(Of AbstractMetaDataDP))

        For Each calc In items
            Dim toAdd As AbstractMetaDataDP = Nothing

            If TypeOf calc Is BlastDesignWorkflowController Then toAdd = BlastDesignWorkflowDP.GetDataPackage(DirectCast(calc, BlastDesignWorkflowController))
            If TypeOf calc Is BreakController Then toAdd = RadialBreakCalculatorDP.GetDataPackage(DirectCast(calc, BreakController))

            If TypeOf calc Is OverlapCalculatorController Then toAdd = OverlapCalculatorDP.GetDataPackage(DirectCast(calc, OverlapCalculatorController))
            If TypeOf calc Is AttenuationController Then toAdd = AttenuationCalculatorDP.GetDataPackage(DirectCast(calc, AttenuationController))
            If TypeOf calc Is ReflectionController Then toAdd = ReflectionCalculatorDP.GetDataPackage(DirectCast(calc, ReflectionController))
            If TypeOf calc Is UnitChargeLengthController Then toAdd = UnitChargeCalculatorDP.GetDataPackage(DirectCast(calc, UnitChargeLengthController))


            If toAdd IsNot Nothing Then calculators.Add(toAdd)
        Next

    End Sub
    ''' <summary>
    ''' toLoad must not be Nothing, because the loop reads it directly. Packages of unlisted types
    ''' are skipped. Since the tests are separate If statements, a package matching two tests would
    ''' be added twice.
    ''' </summary>
    Private Shared Sub DeserialzeModels(ByVal toLoad As List(Of AbstractMetaDataDP), ByRef items As ObservableCollection(Of AbstractBaseController))

        For Each item In toLoad
            If TypeOf item Is BlastDesignWorkflowDP Then items.Add(BlastDesignWorkflowDP.LoadFromDataPackage(DirectCast(item, BlastDesignWorkflowDP)))
            If TypeOf item Is RadialBreakCalculatorDP Then items.Add(RadialBreakCalculatorDP.LoadFromDataPackage(DirectCast(item, RadialBreakCalculatorDP)))

            If TypeOf item Is OverlapCalculatorDP Then items.Add(OverlapCalculatorDP.LoadFromDataPackage(DirectCast(item, OverlapCalculatorDP)))
            If TypeOf item Is AttenuationCalculatorDP Then items.Add(AttenuationCalculatorDP.LoadFromDataPackage(DirectCast(item, AttenuationCalculatorDP)))
            If TypeOf item Is ReflectionCalculatorDP Then items.Add(ReflectionCalculatorDP.LoadFromDataPackage(DirectCast(item, ReflectionCalculatorDP)))
            If TypeOf item Is UnitChargeCalculatorDP Then items.Add(UnitChargeCalculatorDP.LoadFromDataPackage(DirectCast(item, UnitChargeCalculatorDP)))

        Next

    End Sub
    ''' <summary>
    ''' Returns a one-element array holding only this class's own type name.
    ''' </summary>
    Public Shared Function GetAcceptableTypeNames() As String()
        Return {GetType(BreakWorkbookDP).Name}
    End Function

End Class
End Namespace
