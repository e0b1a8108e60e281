' Provides a drop-down property-grid editor that lets the user pick a Legend from the owning
' project's global legend collection. EditValue finds the AdvTree property node, which serves as
' the editor service, and the TextBoxDropDown hosted in that node. It passes both to a nested
' LegendSelector, which fills the drop-down with gallery items. EditValue then waits in
' DropDownControl until the selector closes the drop-down, and reads back the chosen legend.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures

Public Class LegendTypeEditor
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.DropDown
    End Function


    ''' <summary>
    ''' Reused across edits and replaced on each call that finds a TextBoxDropDown in the value
    ''' cell.
    ''' </summary>
    Private mlselector As LegendSelector
    Public Overrides Function EditValue(context As ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object

        If provider IsNot Nothing Then
            ' Requires the edited instance to be a ReportItemWithContext, because its project
            ' supplies the legend collection that is shown.
            Dim proj As Project = DirectCast(context.Instance, ReportItemWithContext).GetProject
            Dim node As PropertyNode = TryCast(provider, PropertyNode)
            If node IsNot Nothing Then
                ' The node's second cell holds the editing control; without that control the value
                ' passes through unchanged.
                If node.Cells.Count > 1 AndAlso node.Cells(1).HostedControl IsNot Nothing Then
                    Dim edcell As TextBoxDropDown = TryCast(node.Cells(1).HostedControl, TextBoxDropDown)
                    If edcell IsNot Nothing Then
                        mlselector = New LegendSelector(DirectCast(value, Legend), edcell, node, proj.GlobalSettings.Legends)
                    Else
                        mlselector = Nothing
                    End If

                    If mlselector IsNot Nothing Then
                        ' Waits until one of the selector's handlers calls CloseDropDown; no
                        ' control is passed because the gallery items were already placed in the
                        ' cell's drop-down.
                        DirectCast(node, IWindowsFormsEditorService).DropDownControl(Nothing)
                        ' Holds the clicked legend, or the original value if the drop-down was
                        ' closed by another action.
                        value = mlselector.Legend
                    End If
                End If
            End If
        End If

        ' The base implementation returns the value it is given, so this yields either the chosen
        ' legend or the unchanged one.
        Return MyBase.EditValue(context, provider, value)
    End Function
    ''' <summary>
    ''' Connects gallery events to the property node: it remembers the picked legend and closes the
    ''' drop-down so EditValue can resume.
    ''' </summary>
    Public Class LegendSelector



        Private mlegend As Legend
        Private mnode As PropertyNode
        Private medcell As TextBoxDropDown
        Private mactbgui As GalleryBuilder2(Of Legend)


        Public Sub New(legend As Legend, editorCell As TextBoxDropDown, node As PropertyNode, legends As ObservableCollectionWithElementPropertyChanged(Of Legend))

            mlegend = legend
            medcell = editorCell
            mnode = node

            Dim gallery As GalleryBuilder2(Of Legend) = New GalleryBuilder2(Of Legend)(legends, My.Resources.UI_Strings.str_Legend, My.Resources.UI_Strings.str_calmeZo_Aegis_Legend_Legend_Legend, False) With {.HeaderText = My.Resources.UI_Strings.str_Legends}
            ' Clearing first keeps items from an earlier edit from piling up in the same cell.
            medcell.DropDownItems.Clear()
            medcell.DropDownItems.Add(gallery.GetGalleryItems)

            AddHandler gallery.ItemSelected, AddressOf ItemSelected
            AddHandler gallery.OtherActionCompleted, AddressOf ActionCompleted


        End Sub


        Private Sub ItemSelected(a As Object, b As GalleryBuilder2(Of Legend).GalleryEvent)


            mlegend = b.Item
            DirectCast(mnode, IWindowsFormsEditorService).CloseDropDown()

        End Sub

        ''' <summary>
        ''' Closes without changing the legend, so the value that was present when the drop-down
        ''' opened is returned.
        ''' </summary>
        Private Sub ActionCompleted(a As Object, b As EventArgs)


            DirectCast(mnode, IWindowsFormsEditorService).CloseDropDown()
        End Sub

        Public Property Legend As Legend
            Get
                Return mlegend
            End Get
            Set(value As Legend)
                mlegend = value
            End Set
        End Property

    End Class

End Class
