Imports UUBase.Common.UI.Interfaces
Imports StromaPropertyGrid

Imports calmeZo.Aegis.Base
Imports UUBase.Common.Math.Geometry
Imports System.Drawing.Drawing2D

''' <summary>
''' This interface defines a report item.
''' These parts can supply the graphics and appearance
''' of report description text to something that draws it. e.g. A StringItem can format and supply the text
''' but not the drawing functions
''' </summary>
Public Interface IReportItem
    Inherits System.ComponentModel.INotifyPropertyChanged
    Inherits IStromaPropertyGrid

#Region "Public Interface"
    ''' <summary>
    ''' This enumeration is for identifying an object that can contain report items. The value of the enumeration is 
    ''' the level at which they appear in the project tree.
    ''' </summary>
    ''' <remarks></remarks>
    Enum ItemContext
        ''' <summary>
        ''' Values are project-tree levels, so renumbering moves where items appear; None, 0, is
        ''' also the enum's default value.
        ''' </summary>
        None = 0
        Project = 1
        Scenario = 2
        Blast = 3
        RingSet = 4
        Ring = 5
        Slot = 6
    End Enum

    ''' <summary>
    ''' This method maps text items to what and where to draw.
    ''' </summary>
    ''' <param name="g">Graphics context to use for measuring</param>
    ''' <remarks></remarks>
    Sub Measure(ByVal g As Graphics)

    ''' <summary>
    ''' This method draws the item.
    ''' </summary>
    ''' <param name="g">Graphics context to draw on</param>
    ''' <remarks></remarks>
    Sub Draw(ByVal g As Graphics)

    ''' <summary>
    ''' The caller names the release the stream is written for, so it need not be the running
    ''' release.
    ''' </summary>
    Sub writeToStream(ByVal outputStream As IO.Stream, ByVal saveAsReleaseVersion As Version)
    Property LockedLocation As Boolean

    ' What the report hands each item before it is measured and drawn: the project, scenario,
    ' blast, ring set and ring index it reports on, its page, the page count and the report's
    ' settings; what the item tells the report: its context, its name, whether it must be
    ' measured; and reading it back.
    ReadOnly Property ItemName As String
    ReadOnly Property Context As ItemContext
    ReadOnly Property MeasureRequired As Boolean
    WriteOnly Property Project As Project
    WriteOnly Property Scenario As Scenario
    WriteOnly Property Blast As Blast
    WriteOnly Property RingSet As RingSet
    WriteOnly Property Index As Integer
    WriteOnly Property Page As Integer
    WriteOnly Property PageCount As Integer
    WriteOnly Property PageReference As ReportPage
    WriteOnly Property ReportSettings As ReportSettings
    Sub ReadFromStream(ByVal inputStream As IO.Stream)
#End Region

End Interface
