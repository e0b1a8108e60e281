' Adds to the IREDESOutput form a two-value enumeration that picks a hole line's start, collar or
' pivot point, with each member tagged by a LocalizableDescription key.
Imports calmeZo.Data.Validation
Imports Stroma.Model.Validation
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar
Imports Aegis.Data
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Windows.Forms.DataVisualization
Imports System.Security.Cryptography
Imports Lansaren.Data.Read
Imports Lansaren.Data
Imports System.ComponentModel
Imports Aegis.UI.DataGridView
Imports Aegis.UI.Queries
Imports UU_CAD
Imports DevComponents.AdvTree
Imports Stroma.Model
Imports PointText = Aegis.Data.PointText
Imports calmeZo.Utilities
Imports Lansaren.Math.LinearAlgebra
Imports Newtonsoft.Json.Linq
Imports Lansaren.Api.DataPlatform.Grids
Imports Lansaren.UDG
Imports calmeZo.Data.Model.Projects.Domain

Namespace UI
Partial Public Class IREDESOutput
    Inherits Form
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Both integers are set explicitly, so reordering the members leaves each value unchanged.
    ''' </summary>
    Public Enum eHoleLineStart
        ''' <summary>
        ''' Zero makes Collar the value that an uninitialised eHoleLineStart field holds.
        ''' </summary>
        <LocalizableDescription("str_Hole_Collars1")> Collar = 0
        <LocalizableDescription("str_Pivot_Points")> PivotPoint = 1
    End Enum
End Class
End Namespace
