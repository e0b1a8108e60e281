' Declares the fields of a reflection calculator view. It has labelled unit inputs for hyperbolic
' area, volume, tonnage, powder factor by mass and by volume, energy factor, energy factor by mass
' and breakout angle. It also has a hyperbola chart, a rock type combo box, a rock strength slider
' and a button that opens a loaded explosive calculator. Handlers attach through WithEvents
' fields, and the view raises its own reflect-loaded event.
Imports System.ComponentModel
Imports Aegis.Ballistics
Imports Aegis.BallisticsUnits
Imports Aegis.GroundVibrationUnits
Imports Aegis.Shared
Imports DevComponents.DotNetBar
Imports DevComponents.Editors
Imports DevComponents.WinForms.Drawing
Imports calmeZo.Library.DataStructureEx
Imports calmeZo.Shared
Imports Lansaren.Api

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ReflectionCalculatorView
    Inherits ControlledControl

    ''' <summary>
    ''' Disposing this container disposes every component added to it, so components placed here
    ''' share one lifetime.
    ''' </summary>
    Private components As System.ComponentModel.IContainer


    ''' <summary>
    ''' Because each field is WithEvents, assigning a new control to it moves any Handles-clause
    ''' handlers to the new instance.
    ''' </summary>
    Friend WithEvents LabelX38 As LabelX
    Friend WithEvents dui_hyperbolic_area As CalteNor.DoubleUnitInput3
    Friend WithEvents PanelEx8 As PanelEx
    Friend WithEvents HyperbolaChart1 As HyperbolaChart
    Friend WithEvents dui_hyperbolic_powder_factor_mass As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX39 As LabelX
    Friend WithEvents dui_hyperbolic_powder_factor_volume As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX40 As LabelX
    Friend WithEvents LabelX42 As LabelX
    Friend WithEvents dui_hyperbolic_tonnage As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX36 As LabelX
    Friend WithEvents dui_hyperbolic_volume As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX33 As LabelX
    Friend WithEvents btn_open_explosive_calculator As OpenLoadedExplosiveCalculatorButton
    Friend WithEvents dui_breakout_angle As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX47 As LabelX
    Friend WithEvents dui_energy_factor As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX44 As LabelX
    Friend WithEvents LabelX45 As LabelX
    Friend WithEvents dui_energy_factor_mass As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX46 As LabelX
    ''' <summary>
    ''' The six ComboItem fields that follow are declared beside this combo box.
    ''' </summary>
    Friend WithEvents cbo_rock_type As CalteNor.EnumerationComboBox
    Friend WithEvents ComboItem9 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem10 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem11 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem12 As DevComponents.Editors.ComboItem
    Friend WithEvents LabelX48 As LabelX
    Friend WithEvents RockStrengthValueSlider1 As RockStrengthValueSlider
    Friend WithEvents PanelEx9 As PanelEx
#Region "Custom Events"
    ''' <summary>
    ''' Callers subscribe with AddHandler or Handles; its signature comes from
    ''' OnReflectLoadedEventHandler.
    ''' </summary>
    Public Event OnReflectLoaded As OnReflectLoadedEventHandler
#End Region
End Class
