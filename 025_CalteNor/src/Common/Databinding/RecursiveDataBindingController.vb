' Keeps WinForms controls in sync with properties of an INotifyPropertyChanged object and of the
' objects nested inside it, through a tree of controllers. Each controller owns DataBinding
' entries for its own object's properties. It also owns one child controller per nested property,
' which the default BindingProperty indexer creates on demand. A child listens to its parent's
' object for changes to the property it stands for, and on such a change rebinds itself. Assigning
' BoundObject directly moves those child listeners from the old object to the new one and then
' recurses, so the whole subtree follows the new object.
Imports System.ComponentModel
Imports System.Reflection
Imports CalteNor.Common.BindingComponents

Namespace Common.Databinding

<LicenseProvider(GetType(Licensing.SoftwareLicenseProvider))> _
<DefaultProperty("BindingProperty")> _
Partial Public Class RecursiveDataBindingController
    Implements IDisposable

    Delegate Sub ObjectReassignedEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Raised on a child controller when its parent's object reports a change to the property the
    ''' child stands for, before the child is rebound, so handlers still see the old BoundObject.
    ''' </summary>
    Public Event ObjectReassigned As ObjectReassignedEventHandler

    ''' <summary>
    ''' Handler the parent attaches to its own bound object to follow the property this controller
    ''' stands for; it stays Nothing unless addBindingProperty created this controller.
    ''' </summary>
    Private _boundObjectEventHandler As PropertyChangedEventHandler

    'Protected child variables
    Protected _childRecursiveBindingControllers As Dictionary(Of String, RecursiveDataBindingController)
    ''' <summary>
    ''' The object whose properties are bound; may be Nothing, in which case the bindings are left
    ''' detached.
    ''' </summary>
    Protected _boundObject As INotifyPropertyChanged
    ''' <summary>
    ''' Declared type used to check property names, so names can be validated before any object is
    ''' assigned.
    ''' </summary>
    Protected _boundType As Type
    Protected _componentDatabindings As List(Of DataBinding)

    Private _disposed As Boolean

    ''' <summary>
    ''' Takes the type from the object itself, so boundObject must not be Nothing here; use the
    ''' two-argument constructor to start without an object.
    ''' </summary>
    Public Sub New(ByVal boundObject As INotifyPropertyChanged)
        Me.New(boundObject.GetType(), boundObject)
    End Sub

    ''' <summary>
    ''' Binds to properties of boundType; the object may be Nothing until it is assigned.
    ''' </summary>
    Public Sub New(ByVal boundType As Type, ByVal boundObject As INotifyPropertyChanged)
        _boundType = boundType
        _boundObject = boundObject
        _childRecursiveBindingControllers = New Dictionary(Of String, RecursiveDataBindingController)
        _componentDatabindings = New List(Of DataBinding)
    End Sub

    ''' <summary>
    ''' Functionality to handle control updating when object hierarchy changes.
    ''' </summary>
    ''' <remarks>When object is reassigned, will move the eventhandlers of the child binding controllers.</remarks>
    Public Property BoundObject() As INotifyPropertyChanged
        Get
            Return _boundObject
        End Get
        Set(ByVal value As INotifyPropertyChanged)
            updateBoundObject(value)
        End Set
    End Property

    ''' <summary>
    ''' Order matters: bindings are repointed first, then for each child the listener is moved from
    ''' the old object to the new, and only then is the child recursed into with the nested value
    ''' read from the new object. For example, with children created as
    ''' controller("Address")("City"), setting BoundObject rebinds Address to the new object's
    ''' Address value, which in turn rebinds City.
    ''' </summary>
    Private Sub updateBoundObject(ByVal value As INotifyPropertyChanged)
        Dim oldObject As INotifyPropertyChanged = _boundObject

        _boundObject = value

        'update all bindings
        For Each db As DataBinding In _componentDatabindings
            db.DataSource = _boundObject
            ' For Nothing the DataSource setter has already disabled or cleared the control; this
            ' line only has an effect for bindings made with the toggle flag.
            db.ControlEnabled = (_boundObject IsNot Nothing)
        Next

        For Each key As String In _childRecursiveBindingControllers.Keys
            Dim childController As RecursiveDataBindingController = _childRecursiveBindingControllers(key)

            'remove old event handler
            If oldObject IsNot Nothing Then
                RemoveHandler oldObject.PropertyChanged, childController._boundObjectEventHandler
            End If

            'add new event handler to new object
            If value IsNot Nothing Then
                AddHandler value.PropertyChanged, childController._boundObjectEventHandler
            End If

            'update reference
            Dim memberValue As INotifyPropertyChanged = getMemberValue(key)

            'set new value. this must be done after add/removehandler since event is not fired and reference is not updated unless add/removehandler is done first
            childController.updateBoundObject(memberValue)
        Next
    End Sub


    ''' <summary>
    ''' Adds a control property to be handled for binding.
    ''' </summary>
    ''' <param name="control">The control to be bound.</param>
    ''' <param name="controlProperty">The property of the control.</param>
    ''' <param name="dataProperty">The property of the bound object.</param>
    ''' <remarks></remarks>
    Public Overridable Sub add(ByVal control As Control, ByVal controlProperty As String, ByVal dataProperty As String, ByVal shouldToggleEnabledWhenReassigned As Boolean)
        ' Both names are checked up front, so a typo fails here with an ArgumentException rather
        ' than at the first update; the data name is checked against the declared type, since no
        ' object may exist yet. With shouldToggleEnabledWhenReassigned the control is disabled
        ' while no object is bound, instead of having its property cleared.
        If _boundType.GetProperty(dataProperty) Is Nothing Then
            Throw New ArgumentException(String.Format("'{0}' is not a member of '{1}'", dataProperty, _boundType.Name))
        End If

        If control.GetType.GetProperty(controlProperty) Is Nothing Then
            Throw New ArgumentException(String.Format("'{0}' is not a member of '{1}'", controlProperty, control.GetType().Name))
        End If

        _componentDatabindings.Add(New DataBinding(control, controlProperty, _boundObject, dataProperty, shouldToggleEnabledWhenReassigned))

    End Sub
    ''' <summary>
    ''' Plain overload: the control is cleared rather than disabled when the object goes away.
    ''' </summary>
    Public Overridable Sub add(ByVal control As Control, ByVal controlProperty As String, ByVal dataProperty As String)
        add(control, controlProperty, dataProperty, False)
    End Sub

    ''' <summary>
    ''' The control-specific overloads fix the control property name and turn the enable toggle on.
    ''' </summary>
    Public Overridable Sub add(ByVal textBox As UnitNumericDisplayTextbox, ByVal propertyName As String)
        add(textBox, "Value", propertyName, True)
    End Sub
    Public Overridable Sub add(ByVal textBox As UnitNumericDisplayDelimitedTextbox, ByVal propertyName As String)
        add(textBox, "Value", propertyName, True)
    End Sub
    Public Overridable Sub add(ByVal textBox As NumericTextBox, ByVal propertyName As String)
        add(textBox, "Value", propertyName, True)
    End Sub
    Public Overridable Sub add(ByVal textBox As StromaTextbox, ByVal propertyName As String)
        add(textBox, "Stroma", propertyName, True)
    End Sub
    Public Overridable Sub add(ByVal checkedGroupBox As CheckedGroupBox, ByVal propertyName As String)
        add(checkedGroupBox, "Checked", propertyName, True)
    End Sub
    Public Overridable Sub add(ByVal checkBox As CheckBox, ByVal propertyName As String)
        add(checkBox, "Checked", propertyName, True)
    End Sub
    Public Overridable Sub add(ByVal textBox As IntegerTextBox, ByVal propertyName As String)
        add(textBox, "Value", propertyName, True)
    End Sub

    ''' <summary>
    ''' Reads the nested property through the runtime type of the current object; returns Nothing
    ''' when there is no object or the property holds Nothing.
    ''' </summary>
    Private Function getMemberValue(ByVal propertyName As String) As INotifyPropertyChanged
        If _boundObject Is Nothing Then Return Nothing
        Return CType(_boundObject.GetType.GetProperty(propertyName).GetValue(_boundObject, Nothing), INotifyPropertyChanged)
    End Function
    ''' <summary>
    ''' Looks up property type using reflection.
    ''' </summary>
    ''' <param name="propertyName">The property name.</param>
    ''' <returns>Property type.</returns>
    ''' <remarks></remarks>
    Private Function getMemberType(ByVal propertyName As String) As Type
        ' Rejects unknown names and properties whose declared type does not implement
        ' INotifyPropertyChanged, since a child controller can only listen to such objects.
        Dim mi As PropertyInfo = _boundType.GetProperty(propertyName)

        If mi Is Nothing Then Throw New ArgumentException(String.Format("'{0}' is not a member of '{1}'", propertyName, _boundType.Name))

        If Not GetType(INotifyPropertyChanged).IsAssignableFrom(mi.PropertyType) Then Throw New ArgumentException(String.Format("'{0}' is not a INotifyPropertyChanged", propertyName))

        Return mi.PropertyType
    End Function

    Protected Overridable Sub OnObjectReassigned()
        RaiseEvent ObjectReassigned(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Makes chained paths such as controller("Address")("City") possible: the first use of a name
    ''' creates and caches the child, and later uses return the same instance.
    ''' </summary>
    Default Public Overridable ReadOnly Property BindingProperty(ByVal propertyName As String) As RecursiveDataBindingController
        Get
            If _childRecursiveBindingControllers.ContainsKey(propertyName) Then
                Return _childRecursiveBindingControllers(propertyName)
            Else
                Return addBindingProperty(propertyName)
            End If
        End Get
    End Property

    Public Overridable Function addBindingProperty(ByVal propertyName As String) As RecursiveDataBindingController

        ' The child is built from the declared property type and the current value, which may be
        ' Nothing. Calling this twice for one name makes Dictionary.Add throw, so callers normally
        ' go through the indexer.
        Dim childController As New RecursiveDataBindingController(getMemberType(propertyName), getMemberValue(propertyName))
        _childRecursiveBindingControllers.Add(propertyName, childController)

        'When objects are reassigned, the child binding controller needs to be updated.
        childController._boundObjectEventHandler = New PropertyChangedEventHandler(
            Sub(sender As Object, e As PropertyChangedEventArgs)
                ' Me here is the parent controller, so this checks the parent's disposed flag.
                If _disposed Then
                    'not handled
                    Return
                End If

                ' The parent object raises PropertyChanged for all of its properties; only the one
                ' this child stands for is handled.
                If Not String.Equals(e.PropertyName, propertyName) Then
                    'not handled
                    Return
                End If

                childController.OnObjectReassigned()

                ' Read fresh from the parent's current object, then assigned through BoundObject
                ' so that the child's own bindings and children follow.
                Dim newValue As INotifyPropertyChanged = getMemberValue(propertyName)

                childController.BoundObject = newValue
            End Sub)

        ' With no object yet, the listener is attached later by updateBoundObject when the parent
        ' receives one.
        If _boundObject IsNot Nothing Then
            AddHandler _boundObject.PropertyChanged, childController._boundObjectEventHandler
        End If

        Return childController
    End Function

    ''' <summary>
    ''' Unbinds this controller's controls and disposes the children recursively; a second call with
    ''' disposing True returns early.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' dispose managed state (managed objects).

            If _disposed Then Return

            For Each db As DataBinding In _componentDatabindings
                db.unbind()
            Next

            For Each rbc As RecursiveDataBindingController In _childRecursiveBindingControllers.Values
                rbc.Dispose()
            Next

        End If

        _disposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Shared Sub New()
        ' Runs once before the type is first used; if the license provider rejects the type, it
        ' throws and the class cannot be used.
        LicenseManager.Validate(GetType(RecursiveDataBindingController))
    End Sub


#Region "DataBinding Class"

    <LicenseProvider(GetType(Licensing.SoftwareLicenseProvider))> _
    Partial Protected Class DataBinding

        ''' <summary>
        ''' Links one control property to one property of the bound object in both directions:
        ''' object PropertyChanged writes to the control, and control events write back to the
        ''' object.
        ''' </summary>
        Private _boundObject As INotifyPropertyChanged
        Private _control As Control
        Private _controlProperty As String
        Private _dataProperty As String
        Private _shouldToggleEnabledWhenReassigned As Boolean

        Private _controlPropertyInfo As PropertyInfo
        ''' <summary>
        ''' The control property is resolved once in the constructor; the data property is resolved
        ''' lazily from the first non-null object's runtime type and then kept for all later
        ''' objects.
        ''' </summary>
        Private _dataPropertyInfo As PropertyInfo

        Public Sub New(ByVal control As Control, ByVal controlProperty As String, ByVal boundObject As INotifyPropertyChanged, ByVal dataProperty As String, ByVal shouldToggleEnabledWhenReassigned As Boolean)
            _control = control
            _controlProperty = controlProperty
            _dataProperty = dataProperty
            _shouldToggleEnabledWhenReassigned = shouldToggleEnabledWhenReassigned
            _controlPropertyInfo = control.GetType.GetProperty(controlProperty)
            ' Going through DataSource attaches the handlers and pushes the current value, or sets
            ' up the state for Nothing.
            DataSource = boundObject
        End Sub

        Public WriteOnly Property DataSource() As INotifyPropertyChanged
            Set(ByVal value As INotifyPropertyChanged)
                ' Detaching first keeps each handler attached at most once, however often the
                ' source is reassigned.
                unbind()

                _boundObject = value

                If _boundObject IsNot Nothing Then
                    If _dataPropertyInfo Is Nothing Then
                        _dataPropertyInfo = _boundObject.GetType.GetProperty(_dataProperty)

                        ' The data value must fit the control property: an Integer data property
                        ' into an Object control property passes, while an Object data property
                        ' into a String control property throws.
                        If Not _controlPropertyInfo.PropertyType.IsAssignableFrom(_dataPropertyInfo.PropertyType) Then
                            Throw New Exception(String.Format("'{0}' of '{1}' can't be bound to '{2}' of '{3}'", _dataPropertyInfo.PropertyType.ToString, _boundObject.GetType.ToString, _controlPropertyInfo.PropertyType.ToString, _control.GetType.ToString))
                        End If
                    End If

                    ' A simulated change notification copies the current object value into the
                    ' control at once.
                    recursiveObjectPropertyChanged(Me, New PropertyChangedEventArgs(_dataProperty))
                Else
                    ' No handlers are attached for Nothing, which is why unbind only detaches
                    ' while an object is set.
                    If _shouldToggleEnabledWhenReassigned Then
                        ControlEnabled = False
                    Else
                        _controlPropertyInfo.SetValue(_control, Nothing, Nothing)
                    End If
                    Return
                End If

                ' Control-to-object updates come from Validated for every control, CheckedChanged
                ' for check boxes so ticks apply at once, and PropertyChanged for controls that
                ' raise it.
                AddHandler _control.Validated, AddressOf recursiveControlTextChanged
                If TypeOf _control Is CheckBox Then
                    AddHandler CType(_control, CheckBox).CheckedChanged, AddressOf recursiveControlTextChanged
                End If
                If TypeOf _control Is INotifyPropertyChanged Then
                    AddHandler CType(_control, INotifyPropertyChanged).PropertyChanged, AddressOf recursiveControlPropertyChanged
                End If
                AddHandler _boundObject.PropertyChanged, AddressOf recursiveObjectPropertyChanged

                ControlEnabled = True
            End Set
        End Property

        Private Sub recursiveControlPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
            ' As on the text path, a read-only data property is only shown.
            If e.PropertyName = _controlProperty AndAlso _dataPropertyInfo.CanWrite Then
                Dim newVal As Object = _controlPropertyInfo.GetValue(_control, Nothing)
                _dataPropertyInfo.SetValue(_boundObject, newVal, Nothing)
            End If
        End Sub

        Private Sub recursiveObjectPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
            ' Only the bound property is copied, written without conversion, which the type check
            ' in DataSource allows.
            If e.PropertyName = _dataProperty Then
                Dim newVal As Object = _dataPropertyInfo.GetValue(_boundObject, Nothing)
                _controlPropertyInfo.SetValue(_control, newVal, Nothing)
            End If
        End Sub

        ''' <summary>
        ''' Updates the data when the control is updated.
        ''' </summary>
        Private Sub recursiveControlTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            ' Runs on Validated or CheckedChanged whatever changed, so the value is copied each
            ' time; read-only data properties are skipped.
            Dim newVal As Object = _controlPropertyInfo.GetValue(_control, Nothing)
            If Me._dataPropertyInfo.CanWrite Then
                _dataPropertyInfo.SetValue(_boundObject, newVal, Nothing)
            End If
        End Sub

        Public WriteOnly Property ControlEnabled As Boolean
            Set(ByVal value As Boolean)
                ' Does nothing for bindings made without the toggle flag, so their controls keep
                ' their enabled state.
                If _shouldToggleEnabledWhenReassigned Then
                    _control.Enabled = value
                End If
            End Set
        End Property

        Public Sub unbind()
            If _boundObject IsNot Nothing Then
                RemoveHandler _control.Validated, AddressOf recursiveControlTextChanged
                If TypeOf _control Is CheckBox Then
                    RemoveHandler CType(_control, CheckBox).CheckedChanged, AddressOf recursiveControlTextChanged
                End If

                RemoveHandler _boundObject.PropertyChanged, AddressOf recursiveObjectPropertyChanged

                If TypeOf _control Is INotifyPropertyChanged Then
                    RemoveHandler CType(_control, INotifyPropertyChanged).PropertyChanged, AddressOf recursiveControlPropertyChanged
                End If
            End If
        End Sub

        Shared Sub New()
            LicenseManager.Validate(GetType(DataBinding))
        End Sub
    End Class

#End Region

End Class

End Namespace
