' Shows selected properties of a bound item as rows of a grid and lets the user copy the selected
' rows to the clipboard. The viewer owns a PropertyList whose Add overloads build a reflector for
' each property, choosing the reflector class from the converter argument's type and handing each
' one the viewer. The viewer raises PropertyChanged when DisplayBaseUnits or BoundItem changes.
' UnitPropertyReflector formats Double, Point3 and Vector3 values through an optional unit
' converter and rounding provider, and it adds the current unit to its description. A right-click
' menu offers Select All and Copy Selection, which writes both a colon text form and a semicolon
' CSV form.
#Region " Imports "

Imports System.ComponentModel

Imports System.IO
Imports System.Text
Imports System.Windows.Forms

Imports Stroma.Grid

Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.Rendering

Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math.Geometry
Imports CalteNor.Components
Imports UUBase.Converter

#End Region

Public Class PropertyViewer
    Inherits System.Windows.Forms.UserControl
    Implements INotifyPropertyChanged, IBaseOrTargetUnit

#Region " PropertyDescriptors of Viewer "

#Region " Properties "
    ''' <summary>
    ''' Set only once, in the constructor, through the backing field. Hidden keeps the designer from
    ''' writing the list into generated code.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property _
        Properties As PropertyList

    ''' <summary>
    ''' False shows values converted to each converter's target unit; true shows them in base units.
    ''' </summary>
    Private _displayBaseUnits As Boolean = False

    Public Property DisplayBaseUnits As Boolean _
     Implements IBaseOrTargetUnit.DisplayBaseUnits
        Get
            Return _displayBaseUnits
        End Get
        Set(ByVal value As Boolean)
            ' The event fires only on a real change, and its name is
            ' NameOf(IBaseOrTargetUnit.DisplayBaseUnits), which is "DisplayBaseUnits";
            ' UnitPropertyReflector compares against that exact string.
            If value <> _displayBaseUnits Then
                _displayBaseUnits = value
                RaiseEvent PropertyChanged(Me, _
                    New PropertyChangedEventArgs(NameOf(IBaseOrTargetUnit.DisplayBaseUnits)))
            End If
        End Set
    End Property

    ''' <summary>
    ''' BoundItem
    ''' </summary>
    Private _boundItem As INotifyPropertyChanged
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property BoundItem As INotifyPropertyChanged
        Get
            Return _boundItem
        End Get
        Set(ByVal value As INotifyPropertyChanged)
            ' Assigning Nothing always stores it and raises the event, even if the field was
            ' already Nothing. Assigning an item that Equals the current one leaves the field as
            ' it is and raises nothing.
            If value Is Nothing OrElse Not value.Equals(_boundItem) Then
                _boundItem = value
            Else
                Exit Property
            End If
            RaiseEvent PropertyChanged(Me, _
                  New PropertyChangedEventArgs(NameOf(BoundItem)))
        End Set
    End Property
#End Region

#Region " Sub New "
    Public Sub New()
        InitializeComponent()
        ' The list gets this viewer so every reflector it builds can read DisplayBaseUnits from
        ' it.
        _Properties = New PropertyList(Me)
        ' Each row of the grid is one reflector: its description and the bound item's value.
        GridControl1.DataSource = _Properties
    End Sub
#End Region

#Region " Events "
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

#End Region


#End Region

#Region " PropertyList "

    ''' <summary>
    ''' Class PropertyList
    ''' </summary>
    Public Class PropertyList
        Inherits BindingList(Of PropertyReflector)

#Region " Private Variables "

        ''' <summary>
        ''' Passed unchanged into each reflector the Add overloads create.
        ''' </summary>
        Private _parent As PropertyViewer

#End Region

        Public Sub New(parent As PropertyViewer)
            _parent = parent
        End Sub

        ''' <summary>
        ''' Plain reflector with no unit conversion or rounding.
        ''' </summary>
        Public Overloads Sub Add(ByVal propertyName As String, _
                                 ByVal description As String)

            Add(New PropertyReflector(_parent, propertyName, description))

        End Sub

        ''' <summary>
        ''' The overload is chosen by the converter's static type, so the same name and description
        ''' can produce different reflector classes.
        ''' </summary>
        Public Overloads Sub Add(ByVal propertyName As String, _
                                 ByVal description As String,
                                 ByVal converter As AxisTypeConverter)

            Add(New AxisPropertyReflector(_parent, propertyName, description, converter))

        End Sub
        Public Overloads Sub Add(ByVal propertyName As String, _
                                 ByVal description As String, _
                                 ByVal converter As AngleTypeConverter)

            Add(New AnglePropertyReflector(_parent, propertyName, description, converter))

        End Sub
        Public Overloads Sub Add(ByVal propertyName As String, _
                                 ByVal description As String, _
                                 ByVal converter As UnitConverter)

            Add(New UnitPropertyReflector(_parent, propertyName, description, converter))

        End Sub
        Public Overloads Sub Add(ByVal propertyName As String, _
                                 ByVal description As String, _
                                 ByVal converter As UnitConverter, _
                                 ByVal roundingProvider As Rounding)

            Add(New UnitPropertyReflector(_parent, propertyName, description, converter, roundingProvider))

        End Sub
        ''' <summary>
        ''' No converter, so values stay in base units and the description gets no unit suffix; only
        ''' the rounding applies.
        ''' </summary>
        Public Overloads Sub Add(ByVal propertyName As String, _
                         ByVal description As String, _
                         ByVal roundingProvider As Rounding)

            Add(New UnitPropertyReflector(_parent, propertyName, description, Nothing, roundingProvider))

        End Sub
    End Class
#End Region

#Region "  Events "

    Private Sub GridControl1_MouseClick(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.MouseEventArgs) _
     Handles GridControl1.MouseClick

        ' The menu's sub items are cleared and rebuilt on every right click, so items from earlier
        ' clicks don't pile up.
        If e.Button = MouseButtons.Right Then

            Dim els As List(Of Object) = GridControl1.SelectedElements
            Dim _cmi As ButtonItem = DirectCast(ContextMenuBar1.Items(0), ButtonItem)

            _cmi.SubItems.Clear()

            Dim _selAll As New ContextMenuItem(ContextMenuBar1, My.Resources.UI_Strings.str_Select_All)
            _selAll.Image = Nothing
            AddHandler _selAll.Click, AddressOf AllToClipboardClick

            Dim _copySeleCntrM As New ContextMenuItem(ContextMenuBar1, _
                    My.Resources.UI_Strings.str_Copy_Selection)
            _copySeleCntrM.Image = My.Resources.Resources.clipboard_copy
            AddHandler _copySeleCntrM.Click, AddressOf ContenToClipboard

            _cmi.SubItems.AddRange(New BaseItem() {_selAll, _copySeleCntrM})
            _cmi.Popup(PointToScreen(e.Location))
        End If
    End Sub

    ''' <summary>
    ''' Only selects every grid element; a following Copy Selection then covers all rows.
    ''' </summary>
    Private Sub AllToClipboardClick(ByVal sender As Object, _
                    ByVal e As EventArgs)

        Call GridControl1.SelectAll()

    End Sub

    ''' <summary>
    ''' Every selected element must be a PropertyReflector, because For Each casts each one. For
    ''' "Length [mm]" with value "12.5", the text form is "Length [mm]: 12.5" and the CSV form is
    ''' "Length [mm];12.5". Only the text form replaces line feeds with spaces.
    ''' </summary>
    Private Sub ContenToClipboard(ByVal sender As Object, _
                    ByVal e As EventArgs)

        Dim data As DataObject
        Dim Otext As StringWriter
        Dim OCSV As StringWriter

        Dim oPropertyReflector As PropertyReflector

        data = New DataObject
        Otext = New StringWriter
        OCSV = New StringWriter
        For Each oPropertyReflector In GridControl1.SelectedElements
            Otext.WriteLine(String.Format("{0}: {1}", _
                                          oPropertyReflector.Description.Replace(vbLf, _
                                          " "), _
                                          oPropertyReflector.PropertyValue.ToString.Replace(vbLf, _
                                          " ")))
            OCSV.WriteLine(String.Format("{0};{1}", _
                                      oPropertyReflector.Description, _
                                      oPropertyReflector.PropertyValue.ToString))
        Next

        ' The CSV lines are stored as UTF-8 bytes in a stream, while the text form is stored as a
        ' string.
        Dim writeBuffer As Byte() = Encoding.UTF8.GetBytes(OCSV.ToString())
        Dim ms As New MemoryStream

        ms.Write(writeBuffer, 0, writeBuffer.Length)
        ' The CommaSeparatedValue slot gets the UTF-8 bytes of the semicolon lines, and the Text slot
        ' gets the colon lines.
        data.SetData(DataFormats.CommaSeparatedValue, ms)
        data.SetData(DataFormats.Text, Otext.ToString())
        Clipboard.SetDataObject(data)

    End Sub
#End Region

End Class

Partial Public Class UnitPropertyReflector
    Inherits PropertyReflector

#Region " Properties "

    ''' <summary>
    ''' May be Nothing; then values aren't converted and the description has no unit suffix.
    ''' </summary>
    Protected _unitConverter As UnitConverter
    ''' <summary>
    ''' May be Nothing; then values use Double.ToString with the current culture.
    ''' </summary>
    Protected _roundingProvider As Rounding

#End Region

#Region " Sub New/Finalize "

    ''' <summary>
    ''' Same as the five-argument constructor with no rounding provider.
    ''' </summary>
    Public Sub New(ByVal viewer As PropertyViewer, _
                   ByVal propertyName As String, _
                   ByVal propertyDescription As String, _
                   ByVal converter As UnitConverter)
        Me.New(viewer, propertyName, propertyDescription, converter, Nothing)
    End Sub

    Public Sub New(ByVal viewer As PropertyViewer, _
                   ByVal propertyName As String, _
                   ByVal propertyDescription As String, _
                   ByVal converter As UnitConverter, _
                   ByVal roundingProvider As Rounding)
        MyBase.New(viewer, propertyName, propertyDescription)
        _unitConverter = converter
        _roundingProvider = roundingProvider
    End Sub
#End Region

#Region " PropertyChanged "

    ''' <summary>
    ''' A DisplayBaseUnits change switches both the shown values and the unit suffix, so Description
    ''' is announced as changed as well.
    ''' </summary>
    Protected Overrides Sub handleViewerPropertyChanged(ByVal s As Object, _
                                               ByVal e As System.ComponentModel.PropertyChangedEventArgs)

        MyBase.handleViewerPropertyChanged(s, e)

        If e.PropertyName.Equals(NameOf(IBaseOrTargetUnit.DisplayBaseUnits)) Then
            OnPropertyChanged(NameOf(Description))
        End If

    End Sub

#End Region

#Region " Accessors "

    ''' <summary>
    ''' Checks the runtime type of the base value, in this order: Double, then Point3, then Vector3.
    ''' When the instance is Nothing, the result is an empty string. Any other type throws, naming
    ''' the property and the instance's type. For example, Point3 (1, 2, 3) with no converter or
    ''' rounding gives "( 1 , 2 , 3 )".
    ''' </summary>
    Protected Overrides Function getBoundProperty() As Object

        Dim result As Object

        If Instance Is Nothing Then
            result = String.Empty
        ElseIf MyBase.getBoundProperty().GetType().IsAssignableFrom(GetType(Double)) Then
            result = getDoubleString(CDbl(MyBase.getBoundProperty()))
        ElseIf MyBase.getBoundProperty().GetType().IsAssignableFrom(GetType(Point3)) Then

            With DirectCast(MyBase.getBoundProperty(), Point3)
                result = getVectorString(.x, .y, .z)
            End With

        ElseIf MyBase.getBoundProperty().GetType().IsAssignableFrom(GetType(Vector3)) Then
            With DirectCast(MyBase.getBoundProperty(), Vector3)
                result = getVectorString(.x, .y, .z)
            End With
        Else
            Throw New System.Exception( _
                String.Format("Property {0} of object {1} could not be handled properly.", _
                _propertyName, _
                Instance.GetType().Name))
        End If

        Return result

    End Function

    ''' <summary>
    ''' Each component goes through getDoubleString, so conversion and rounding apply to every axis.
    ''' </summary>
    Private Function getVectorString(ByVal x As Double, _
                                     ByVal y As Double, _
                                     ByVal z As Double) As String

        Return String.Format("( {0} , {1} , {2} )", _
                             getDoubleString(x), _
                             getDoubleString(y), _
                             getDoubleString(z))

    End Function

    Private Function getDoubleString(ByVal value As Double) As String

        ' Conversion from base to target unit happens only when base units are off and a converter
        ' exists. With DisplayBaseUnits true, the stored base value is shown as it is.
        If Not _propertyViewer.DisplayBaseUnits AndAlso Not _unitConverter Is Nothing Then
            value = _unitConverter.ConvertFromBase(value)
        End If

        ' Rounding comes after conversion, so it acts on the value in the unit shown.
        If _roundingProvider Is Nothing Then
            Return value.ToString()
        Else
            Return _roundingProvider.RoundToString(value)
        End If

    End Function

#End Region

#Region " Description "

    Public Overrides Property Description() As String
        Get
            ' The unit suffix is shown whenever a converter exists, e.g. "Length" with target unit
            ' "mm" gives "Length [mm]".
            If Not _unitConverter Is Nothing Then
                ' With DisplayBaseUnits true, BaseUnit is used instead of TargetUnit, so the
                ' suffix always matches the unit of the shown value.
                Return String.Concat(MyBase.Description, " [", _
                                     If(_propertyViewer.DisplayBaseUnits, _
                                     _unitConverter.BaseUnit, _
                                     _unitConverter.TargetUnit), "]"c)
            Else
                Return MyBase.Description
            End If

        End Get
        Set(ByVal value As String)
            ' The suffix is added only when reading, so the stored description never contains it.
            MyBase.Description = value
        End Set
    End Property

#End Region
End Class
