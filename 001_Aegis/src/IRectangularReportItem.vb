''' <summary>A report item that stands in a rectangle of the page: its top-left corner and its size.</summary>
Public Interface IRectangularReportItem
    Inherits IReportItem

    Property Location As Point
    Property Size As Size

End Interface
