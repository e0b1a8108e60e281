Imports DevComponents.DotNetBar.SuperGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SurveyedHoles_FileViewer
    Inherits ChildFormSuperClass

    'Форма переопределяет dispose для очистки списка компонентов.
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

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SurveyedHoles_FileViewer))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.SuperGridControl1 = New DevComponents.DotNetBar.SuperGrid.SuperGridControl()
        Me.ButtonOK = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
        Me.PanelEx1.Controls.Add(Me.SuperGridControl1)
        Me.PanelEx1.Controls.Add(Me.ButtonOK)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'SuperGridControl1
        '
        resources.ApplyResources(Me.SuperGridControl1, "SuperGridControl1")
        Me.SuperGridControl1.FilterExprColors.SysFunction = System.Drawing.Color.DarkRed
        Me.SuperGridControl1.LicenseKey = "YOUR-SUPERGRID-LICENSE-KEY"
        Me.SuperGridControl1.Name = "SuperGridControl1"
        Me.SuperGridControl1.PrimaryGrid.Caption.Text = resources.GetString("SuperGridControl1.PrimaryGrid.Caption.Text")
        Me.SuperGridControl1.PrimaryGrid.Footer.Text = resources.GetString("SuperGridControl1.PrimaryGrid.Footer.Text")
        Me.SuperGridControl1.PrimaryGrid.GroupByRow.Text = resources.GetString("SuperGridControl1.PrimaryGrid.GroupByRow.Text")
        Me.SuperGridControl1.PrimaryGrid.Header.Text = resources.GetString("SuperGridControl1.PrimaryGrid.Header.Text")
        Me.SuperGridControl1.PrimaryGrid.NoRowsText = resources.GetString("SuperGridControl1.PrimaryGrid.NoRowsText")
        Me.SuperGridControl1.PrimaryGrid.NullString = resources.GetString("SuperGridControl1.PrimaryGrid.NullString")
        Me.SuperGridControl1.PrimaryGrid.Title.Text = resources.GetString("SuperGridControl1.PrimaryGrid.Title.Text")
        '
        'ButtonOK
        '
        resources.ApplyResources(Me.ButtonOK, "ButtonOK")
        Me.ButtonOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonOK.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
        '
        'SurveyedHoles_FileViewer
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SurveyedHoles_FileViewer"
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ButtonOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SuperGridControl1 As DevComponents.DotNetBar.SuperGrid.SuperGridControl
End Class
