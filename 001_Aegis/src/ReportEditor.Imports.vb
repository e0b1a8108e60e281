Option Explicit On
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.Geodatabase
Imports System.Timers
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Output

Imports UU_CAD.CADEngineering
Imports UU_CAD.CADEngineering.BlastProperties

Imports ESRI.ArcGIS.esriSystem

Imports calmeZo.Aegis.Base.Calculation.ChargePlan.ChargePlanCalcBase
Imports Serilog
Imports Serilog.Core
Imports Serilog.Sinks.Slack
Imports CircularProgressBar
Imports WinFormAnimation
Imports CrystalDecisions.ReportSource
Imports Newtonsoft.Json
Imports calmeZo.Utilities
Imports calmeZo.Aegis.Base.Models
Imports calmeZo.Aegis.Base.Models.DatabaseContexts
Imports System.Management
Imports calmeZo.Aegis.Base
Imports CrystalDecisions.Shared
Imports calmeZo.Aegis.Base.Common
Imports Microsoft.Extensions.Configuration
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Extensions
Imports System.Printing
Imports DevExpress.XtraPrinting
Imports System.Web.UI
Imports calmeZo.Aegis.Base.Calculation.ChargePlan
Imports DevExpress.XtraGrid.Columns
Imports calmeZo.Aegis.Base.CAD
Imports DevExpress.DocumentServices.ServiceModel.DataContracts
Imports DevExpress.Charts.Native
Imports UU_CAD

Partial Public Class ReportEditor : Inherits ChildFormSuperClass

End Class
