Namespace Controls.PolygonStyle
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PolygonOptionsEditor
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim PolygonStyle1 As UUBase.Common.ObjectStyles.PolygonStyle = New UUBase.Common.ObjectStyles.PolygonStyle()
        Dim FillStyle1 As UUBase.Common.ObjectStyles.FillStyle = New UUBase.Common.ObjectStyles.FillStyle()
        Dim TextLabel1 As UUBase.Common.String.TextLabel = New UUBase.Common.String.TextLabel()
        Dim TextStyle1 As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle()
        Dim LineStyle2 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Me.btn_edit = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.preview_style = New Aegis.Controls.PolygonStyle.PolygonStylePreview()
        Me.panel_image = New DevExpress.XtraEditors.PanelControl()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.panel_image, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_edit
        '
        Me.btn_edit.AllowFocus = False
        Me.btn_edit.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btn_edit.Appearance.Options.UseBackColor = True
        Me.btn_edit.Dock = System.Windows.Forms.DockStyle.Right
        Me.btn_edit.Location = New System.Drawing.Point(181, 0)
        Me.btn_edit.Name = "btn_edit"
        Me.btn_edit.Size = New System.Drawing.Size(20, 53)
        Me.btn_edit.TabIndex = 0
        Me.btn_edit.Text = "..."
        '
        'PanelControl2
        '
        Me.PanelControl2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PanelControl2.Appearance.Options.UseBackColor = True
        Me.PanelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl2.Controls.Add(Me.preview_style)
        Me.PanelControl2.Controls.Add(Me.panel_image)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl2.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl2.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelControl2.Size = New System.Drawing.Size(181, 53)
        Me.PanelControl2.TabIndex = 1
        '
        'preview_style
        '
        Me.preview_style.BackgroundColor = System.Drawing.Color.Transparent
        Me.preview_style.Dock = System.Windows.Forms.DockStyle.Fill
        Me.preview_style.Hatch = Nothing
        Me.preview_style.HatchColor = System.Drawing.Color.Black
        Me.preview_style.Location = New System.Drawing.Point(1, 1)
        Me.preview_style.Name = "preview_style"
        Me.preview_style.OutlineColor = System.Drawing.Color.Black
        Me.preview_style.OutlineDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.preview_style.OutlineThickness = 1.0!
        PolygonStyle1.BackgroundColor = System.Drawing.Color.Transparent
        FillStyle1.BackgroundColor = System.Drawing.Color.Transparent
        FillStyle1.HatchColor = System.Drawing.Color.Black
        FillStyle1.HatchPattern = Nothing
        PolygonStyle1.Fill = FillStyle1
        PolygonStyle1.Hatch = Nothing
        PolygonStyle1.HatchColor = System.Drawing.Color.Black
        TextLabel1.Text = ""
        TextStyle1.FontSize = 12.0!
        TextStyle1.FontStyle = System.Drawing.FontStyle.Regular
        TextStyle1.TextColor = System.Drawing.Color.Black
        TextStyle1.TextFont = New System.Drawing.Font("FontFamilyName", 12.0!)
        TextLabel1.TextStyle = TextStyle1
        PolygonStyle1.Label = TextLabel1
        LineStyle2.Color = System.Drawing.Color.Black
        LineStyle2.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LineStyle2.Thickness = 1.0!
        PolygonStyle1.Outline = LineStyle2
        PolygonStyle1.OutlineColor = System.Drawing.Color.Black
        PolygonStyle1.OutlineStyle = System.Drawing.Drawing2D.DashStyle.Solid
        PolygonStyle1.OutlineThickness = 1.0!
        Me.preview_style.PolygonStyle = PolygonStyle1
        Me.preview_style.Size = New System.Drawing.Size(179, 51)
        Me.preview_style.TabIndex = 0
        '
        'panel_image
        '
        Me.panel_image.Appearance.BackColor = System.Drawing.Color.White
        Me.panel_image.Appearance.Options.UseBackColor = True
        Me.panel_image.Appearance.Options.UseImage = True
        Me.panel_image.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.panel_image.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panel_image.Location = New System.Drawing.Point(1, 1)
        Me.panel_image.LookAndFeel.UseDefaultLookAndFeel = False
        Me.panel_image.Name = "panel_image"
        Me.panel_image.Size = New System.Drawing.Size(179, 51)
        Me.panel_image.TabIndex = 2
        Me.panel_image.Visible = False
        '
        'PolygonOptionsEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.btn_edit)
        Me.Name = "PolygonOptionsEditor"
        Me.Size = New System.Drawing.Size(201, 53)
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.panel_image, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btn_edit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents preview_style As Aegis.Controls.PolygonStyle.PolygonStylePreview
    Friend WithEvents panel_image As DevExpress.XtraEditors.PanelControl

End Class
End Namespace
