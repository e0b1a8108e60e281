' Turns project nodes into rows of the advanced tree control and supplies the cell type those rows
' use for coloured glyphs. The constructor stores the node and its defaults, gives the row a fresh
' style and then calls the overridable AddCell. AddCell picks one cell per node kind, colours the
' text, blocks selection where the node forbids it and sets height and margins. Subclasses such as
' ContainerTreeRow read the shared _node and _defaults fields when they override AddCell or react
' to expansion. GetFlatRows walks a finished row tree to list every row beneath a given one.
Namespace ProjectTree
    <System.ComponentModel.LicenseProvider(GetType(Global.Licensing.LicenseKeyProvider))> Partial Public Class ProjectTreeRow
        Inherits DevComponents.AdvTree.Node

        Protected _node As ProjectTree.NodeClass.AbstractProjectTreeNode
        Protected _defaults As NodeDefaults

        ''' <summary>
        ''' Runs once before the type is first used; LicenseManager.Validate throws a
        ''' LicenseException when no valid licence is found, so no row can be built.
        ''' </summary>
        Shared Sub New()
            System.ComponentModel.LicenseManager.Validate(GetType(ProjectTreeRow))
        End Sub

        ''' <summary>
        ''' The row of a project node, drawn with the defaults of its kind.
        ''' </summary>
        Public Sub New(ByVal node As ProjectTree.NodeClass.AbstractProjectTreeNode, ByVal defaults As NodeDefaults)
            ' The fields and the new Style must exist before AddCell runs, since it and any
            ' override read _node and _defaults and write Style's colours and margins.
            Me._node = node
            Me._defaults = defaults
            Style = New DevComponents.DotNetBar.ElementStyle()
            AddCell()
        End Sub

        Public ReadOnly Property ProjectNode() As ProjectTree.NodeClass.AbstractProjectTreeNode
            Get
                Return Me._node
            End Get
        End Property

        Protected Overridable Sub AddCell()
            Dim rowCell As DevComponents.AdvTree.Cell = Nothing

            ' Branches are tried in order and the first match wins, so an inactive RingSetTreeNode
            ' falls through to the later tests; an active one gets a transparent glyph colour, so
            ' no glyph, and blue text.
            If (TypeOf Me._node Is ProjectTree.NodeClass.RingSetTreeNode AndAlso CType(Me._node, ProjectTree.NodeClass.RingSetTreeNode).Active) Then
                rowCell = New ColorGlyphAndActiveCell(Me, Me.ProjectNode.Text, Me._defaults.getIcon(Me._node.Status, (Me._node.Enabled And Enabled)), System.Drawing.Color.FromArgb(0, 0, 0, 0), System.Drawing.Color.Blue, True)
            ElseIf (TypeOf Me._node Is ProjectTree.NodeClass.BlastTreeNode) Then
                ' Blast nodes get their glyph colour whether or not they are enabled, with dark
                ' orange text only while active.
                rowCell = New ColorGlyphAndActiveCell(Me, Me._node.Text, Me._defaults.getIcon(Me._node.Status, (Me._node.Enabled And Enabled)), CType(Me._node, ProjectTree.NodeClass.IColorizable).Color, If(CType(Me._node, ProjectTree.NodeClass.BlastTreeNode).Active, System.Drawing.Color.DarkOrange, System.Drawing.Color.FromArgb(0, 0, 0, 0)), True)
            ElseIf (TypeOf Me._node Is ProjectTree.NodeClass.IColorizable AndAlso Me._node.Enabled AndAlso Enabled) Then
                rowCell = New ColorGlyphAndActiveCell(Me, Me._node.Text, Me._defaults.getIcon(Me._node.Status, (Me._node.Enabled And Enabled)), CType(Me._node, ProjectTree.NodeClass.IColorizable).Color, System.Drawing.Color.FromArgb(0, 0, 0, 0), (Me._node.Enabled AndAlso Enabled))
            ElseIf (TypeOf Me._node Is ProjectTree.NodeClass.ISecondaryMeshDisplay AndAlso Me._node.Enabled AndAlso Enabled) Then
                Dim secondaryMeshNode As ProjectTree.NodeClass.ISecondaryMeshDisplay = CType(Me._node, ProjectTree.NodeClass.ISecondaryMeshDisplay)
                ' A secondary mesh with nothing to show gets a plain cell, so no glyph is drawn
                ' for it.
                If (secondaryMeshNode.NothingToDisplay) Then
                    rowCell = New DevComponents.AdvTree.Cell(Me._node.Text)
                    rowCell.Images.Image = Me._defaults.getIcon(Me._node.Status, (Me._node.Enabled And Enabled))
                Else
                    rowCell = New ColorGlyphAndActiveCell(Me, Me._node.Text, Me._defaults.getIcon(Me._node.Status, (Me._node.Enabled And Enabled)), secondaryMeshNode.Color, System.Drawing.Color.FromArgb(0, 0, 0, 0), True)
                End If
            ElseIf (TypeOf Me._node Is ProjectTree.NodeClass.IContainsAnalyzerOptions) Then
                Dim analyzerNode As ProjectTree.NodeClass.IContainsAnalyzerOptions = CType(Me._node, ProjectTree.NodeClass.IContainsAnalyzerOptions)
                ' The icon is fetched as disabled when the analyzer is off, even if the node and
                ' row are enabled; neither glyph nor active colour is shown.
                rowCell = New ColorGlyphAndActiveCell(Me, Me.ProjectNode.Text, Me._defaults.getIcon(Me._node.Status, (analyzerNode.EnableAnalyzer And Me._node.Enabled And Enabled)), System.Drawing.Color.FromArgb(0, 0, 0, 0), System.Drawing.Color.FromArgb(0, 0, 0, 0), True)
            Else
                rowCell = New DevComponents.AdvTree.Cell(Me._node.Text)
                rowCell.Images.Image = Me._defaults.getIcon(Me._node.Status, (Me._node.Enabled And Enabled))
            End If

            ' Gray is applied after dark red, so a disabled node in warning status ends up gray.
            If (Me._node.Status = ProjectTree.NodeClass.AbstractProjectTreeNode.StatusTypes.WarningStatus) Then
                Style.TextColor = System.Drawing.Color.DarkRed
            End If

            If (Not (Me._node.Enabled And Enabled)) Then
                Style.TextColor = System.Drawing.Color.Gray
            End If

            ' With selection off, the hover style is made transparent and borderless so the row
            ' shows no highlight under the mouse.
            If (Not Me._node.AllowSelect) Then
                Selectable = False
                If (StyleMouseOver Is Nothing) Then
                    StyleMouseOver = New DevComponents.DotNetBar.ElementStyle()
                End If
                StyleMouseOver.BackColor = System.Drawing.Color.Transparent
                StyleMouseOver.BorderWidth = 0
            End If

            ' Clearing first makes AddCell replace rather than append, so the row holds just this
            ' one cell even if AddCell is called again.
            Cells.Clear()
            Cells.Add(rowCell)
            Style.MaximumHeight = Me._defaults.Height

            ' The test is by type alone, so a disabled colourisable or secondary-mesh node that
            ' fell back to a plain cell still gets this spacing.
            If (TypeOf Me._node Is ProjectTree.NodeClass.RingSetTreeNode OrElse TypeOf Me._node Is ProjectTree.NodeClass.BlastTreeNode OrElse TypeOf Me._node Is ProjectTree.NodeClass.IColorizable OrElse TypeOf Me._node Is ProjectTree.NodeClass.ISecondaryMeshDisplay) Then
                Style.MarginLeft = 1
                Style.PaddingLeft = 2
                Style.PaddingBottom = 1
            End If
        End Sub

        Public ReadOnly Property ContextMenu() As Object
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Lists the row and its descendants depth first, each row before its children: a row A
        ''' with children B (which holds C) and D gives A, B, C, D. Each child must be a
        ''' ProjectTreeRow, or the loop's conversion throws InvalidCastException.
        ''' </summary>
        Public Shared Function GetFlatRows(ByVal row As ProjectTreeRow) As System.Collections.Generic.List(Of ProjectTreeRow)
            Dim returnList As New List(Of ProjectTreeRow)()
            returnList.Add(row)
            For Each nextRow As ProjectTreeRow In row.Nodes
                returnList.AddRange(ProjectTreeRow.GetFlatRows(nextRow))
            Next
            Return returnList
        End Function
    End Class

    <System.ComponentModel.LicenseProvider(GetType(Global.Licensing.LicenseKeyProvider))> Partial Public Class ColorGlyphAndActiveCell
        Inherits DevComponents.AdvTree.Cell

        Private _GlyphColor As System.Drawing.Color
        Private _IsDrawEnable As Boolean

        Shared Sub New()
            System.ComponentModel.LicenseManager.Validate(GetType(ColorGlyphAndActiveCell))
        End Sub

        ''' <summary>
        ''' A cell with the node's text and icon, its colour glyph (drawn by the tree while
        ''' isDrawEnable is set and the colour is not fully transparent) and, for the active item,
        ''' its text in activeColor (a fully transparent activeColor leaves the row's text colour).
        ''' </summary>
        Public Sub New(ByVal row As ProjectTreeRow, ByVal text As String, ByVal image As System.Drawing.Image, ByVal glyphColor As System.Drawing.Color, ByVal activeColor As System.Drawing.Color, ByVal isDrawEnable As Boolean)
            MyBase.New(text)
            Me.Images.Image = image
            Me._GlyphColor = glyphColor
            Me._IsDrawEnable = isDrawEnable
            If activeColor.A <> 0 Then
                Me.StyleNormal = New DevComponents.DotNetBar.ElementStyle() With {.TextColor = activeColor}
            End If
        End Sub

        Public ReadOnly Property GlyphColor() As System.Drawing.Color
            Get
                Return Me._GlyphColor
            End Get
        End Property

        Public ReadOnly Property IsDrawEnable() As Boolean
            Get
                Return Me._IsDrawEnable
            End Get
        End Property
    End Class
End Namespace
