Imports Serilog

Partial Public Class ChildFormSuperClass
    Inherits Form

    '============================
    'Defined Variables & Classes
    '============================


    ''' <summary>
    ''' Pointer to the parent of this child form. This is for dock forms to avoid adding too many tabs to the center group tabbar.
    ''' </summary>
    ''' <remarks></remarks>
    Protected _owner As IParentForm

    Private _ChildFormDialog As ChildFormSuperClass

    Protected _ForceOwnerSave As Boolean

    Protected Shared _Counter As Integer = 0

    Private _HasBeenClosed As Boolean

    Protected _global As GlobalSettings
    Protected _globalBindings As CalteNor.Common.Databinding.RecursiveDataBindingController

    Private Shared _log As ILogger

    Public Sub New()
    End Sub

    ''' <summary>A child form of the program's settings (the export of meshes is made so).</summary>
    Public Sub New(globalSettings As GlobalSettings)
        _global = globalSettings
    End Sub

    Private Const WM_CLOSE As Integer = &H10
    Private _closing As Boolean

    ''' <summary>
    ''' Closing validates the active control alone, as on .NET (a box left for the OK button was validated as
    ''' focus left it): Mono's close validates every control, disabled or never entered, so the parameter windows
    ''' recorded each box's shown value (NaN where the rings differ or the box is off) over the rings' parameters.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        _closing = m.Msg = WM_CLOSE
        Try
            MyBase.WndProc(m)
        Finally
            _closing = False
        End Try
    End Sub

    Public Overrides Function ValidateChildren() As Boolean
        Return If(_closing, Validate(), MyBase.ValidateChildren())
    End Function

    ''' <summary>The settings' remembered choices (folders, filters) the child forms read and write.</summary>
    Protected ReadOnly Property StringMap As Dictionary(Of String, String)
        Get
            Return _global.StringMap
        End Get
    End Property

    ''' <summary>The project the program has open.</summary>
    Protected ReadOnly Property ActiveProject As Project
        Get
            Return _global?.ActiveProject
        End Get
    End Property

    ''' <summary>The program's database of explosives, rocks, drill rigs and so on.</summary>
    Protected ReadOnly Property ActiveRepository As UUBase.Data.Core.Files.CompressedFlatFileRepositoryService
        Get
            Return _global?.ActiveRepository
        End Get
    End Property

    'For hideEverything() and showEveryting()
    Private cadmeshVisibleList As List(Of UU_CAD.CADMesh)
    Private ringsetVisibleList As List(Of RingSet)

    ''' <summary>
    ''' Logger
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared ReadOnly Property Log As ILogger
        Get
            ' At design time the global Serilog logger is returned instead of the cached
            ' application logger, so the designer can build the form without the logging setup.
            If System.ComponentModel.LicenseManager.UsageMode <> System.ComponentModel.LicenseUsageMode.Designtime Then
                If _log Is Nothing Then
                    _log = calmeZo.Utilities.Logging.LogManager.GetLogger(Of ChildFormSuperClass)()
                End If
                Return _log
            End If
            Return Serilog.Log.Logger
        End Get
    End Property

    ''' <summary>
    ''' This method is designed to be overwritten prior to the form being shown.
    ''' Such an overriding method must be executed after the locations of all of
    ''' the controls on the panel have been determined. You will see in the code
    ''' above that that is NOT true in Public Sub New(). So if you do have
    ''' objects to create and then want to overwrite this method, do NOT place
    ''' them in AddCustomComponent() above and instead place them in this method.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub Center()
        Me.CenterToParent()
    End Sub

    Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
        If value Then
            ' Saved geometry is applied before the base call so the form appears already at its
            ' stored size and place.
            RestoreSizeState()
            ' Centre when there is no saved geometry or for fixed dialogs, whose geometry
            ' RestoreSizeState never applies.
            If Not Me._global?.SizeMap.ContainsKey($"{Me.Name}.Geometry") OrElse
                Me.FormBorderStyle = FormBorderStyle.FixedDialog Then
                Me.CenterToParent()
            End If
        End If
        MyBase.SetVisibleCore(value)
    End Sub

    '''<summary>
    '''Increments the form counter.
    '''</summary>
    '''<remarks></remarks>
    Private Sub Form_Load(sender As Object, e As EventArgs)
        Log.Information("{FormName} closed", Me.Name)
        _Counter += 1
        Log.Debug("_counter: {Counter}", _Counter)
    End Sub

    '=============================
    '   Custom Functions & Subs
    '=============================


#Region " Form Functions "

    ''' <summary>
    ''' Method to show the child form for forms that are invoked from a parent
    ''' form
    ''' </summary>
    ''' <param name="owner"></param>
    ''' <remarks></remarks>
    Public Overridable Overloads Sub Show(ByVal owner As IParentForm)
        MyBase.Show(CType(owner, IWin32Window))
        _owner = owner
        ' The owner stays disabled until OnClosed re-enables it.
        _owner.ControlsEnabled = False
    End Sub

    Public Overridable Overloads Sub Show(ByVal over As UserControl)
        MyBase.Show(Me.Owner)
    End Sub

    Protected Overrides Sub OnClosed(e As EventArgs)
        Log.Information("Closing {Form}", Me.Name)
        ' Guard against a second OnClosed call, which would decrement the shared counter twice and
        ' could re-enable the owner while another child is still open.
        If _HasBeenClosed Then
            Return
        End If
        MyBase.OnClosed(e)
        ' _Counter is shared by every child form, so the owner's controls come back only when the
        ' last open child closes.
        _Counter -= 1

        Log.Debug("_counter: {Counter}", _Counter)
        SaveSizeState()
        If _owner IsNot Nothing Then
            If _ForceOwnerSave Then
                _owner.Save()
            End If
            If _Counter <= 0 Then
                Log.Debug("Renable form {Form}", Me.Owner.Name)
                _owner.ControlsEnabled = True
            End If
            _owner.focus()
        End If
        _HasBeenClosed = True

        Log.Information("{Form} has been closed", Me.Name)
    End Sub

    Protected Overridable Sub SaveExtendedSettings(string_map As Dictionary(Of String, String))
        'Do nothing in the base class, only in children
    End Sub

    Private Sub SaveSizeState()
        If _global IsNot Nothing Then
            ' Remove then Add replaces any earlier entry for this form name; the window state is
            ' stored as its Integer value.
            If _global.SizeMap.ContainsKey($"{Me.Name}.Geometry") Then
                _global.SizeMap.Remove($"{Me.Name}.Geometry")
            End If
            _global.SizeMap.Add($"{Me.Name}.Geometry",
                                New Tuple(Of Size, Integer, Point)(Me.Size, Me.WindowState, Me.Location))

            SaveExtendedSettings(_global.StringMap)
        End If
    End Sub

    Protected Overridable Sub LoadExtendedSettings(string_map As Dictionary(Of String, String))
        'Do nothing in the base class, only in children
    End Sub

    Private Sub RestoreSizeState()
        If _global IsNot Nothing AndAlso Me.FormBorderStyle <> FormBorderStyle.FixedDialog Then
            'Size & WindowState
            If _global.SizeMap.ContainsKey($"{Me.Name}.Geometry") Then
                Dim size_state = _global.SizeMap.Item($"{Me.Name}.Geometry")

                If Me.FormBorderStyle = FormBorderStyle.Sizable OrElse
                    Me.FormBorderStyle = FormBorderStyle.SizableToolWindow Then
                    ' A saved size smaller than the current MinimumSize is ignored and the
                    ' designed size is kept.
                    If Me.MinimumSize.Width <= size_state.Item1.Width AndAlso
                        Me.MinimumSize.Height <= size_state.Item1.Height Then
                        Me.Size = size_state.Item1
                    End If
                End If

                Me.WindowState = CType(size_state.Item2, FormWindowState)

                Me.Location = size_state.Item3
                ' A saved position that is no longer on any visible screen area falls back to the
                ' centre of the primary screen.
                If Not FormCommonMethods.IsFormVisible(Me) Then
                    Me.Location = FormCommonMethods.DetermineScreenCenterRelativeToWindow(Screen.PrimaryScreen, Me)
                End If

                LoadExtendedSettings(_global.StringMap)

            End If

        End If
    End Sub

    ''' <summary>
    ''' Hides this form and shows childForm; this form is shown again when childForm closes.
    ''' </summary>
    ''' <param name="childForm"></param>
    ''' <remarks></remarks>
    Protected Sub HideAndShowNewChild(childForm As ChildFormSuperClass)
        _ChildFormDialog = childForm
        Me.Visible = False
        _owner.ShowChildForm(_ChildFormDialog)
        AddHandler _ChildFormDialog.FormClosed, AddressOf Child_DialogResult
    End Sub

    ''' <summary>
    ''' Closes this form and shows childForm.
    ''' </summary>
    ''' <param name="childForm"></param>
    ''' <remarks></remarks>
    Protected Sub CloseAndShowNewChild(childForm As ChildFormSuperClass)
        ' Closing first runs OnClosed, which may re-enable the owner before the next child
        ' disables it again.
        Me.Close()
        _owner.ShowChildForm(childForm)
    End Sub

    'This routine handles the success branch after closing dialog
    '  popup windows
    Private Sub Child_DialogResult(sender As Object, e As EventArgs)
        ' OK closes this form as well, ending the chain; any other result shows this form again
        ' and disables the owner once more.
        If _ChildFormDialog.DialogResult = DialogResult.OK Then
            Me.Close()
        Else
            Me.Visible = False
            _owner.ShowChildForm(Me)
            Me.Visible = True
            _owner.ControlsEnabled = False
        End If
        ' The handler is removed and the reference cleared so a later HideAndShowNewChild starts
        ' with a fresh child.
        RemoveHandler _ChildFormDialog.FormClosed, AddressOf Child_DialogResult
        _ChildFormDialog = Nothing
    End Sub


    'This hides everything hide-able in a tab
    Protected Sub hideEverything()
        If cadmeshVisibleList Is Nothing Then
            cadmeshVisibleList = New List(Of UU_CAD.CADMesh)
        End If
        If ringsetVisibleList Is Nothing Then
            ringsetVisibleList = New List(Of RingSet)
        End If

        ' Only items that are visible now are recorded, so showEveryting restores exactly what
        ' this call hid.
        For Each cadm As UU_CAD.CADMesh In _global.ActiveProject.CADMeshes
            If cadm.Visible Then
                cadmeshVisibleList.Add(cadm)
                cadm.Visible = False
            End If
        Next

        For Each ringset As RingSet In _global.ActiveProject.ActiveScenario.RingSets
            If ringset.Visible Then
                ringsetVisibleList.Add(ringset)
                ringset.Visible = False
            End If
        Next
    End Sub

    Protected Sub showEveryting()
        ' Nothing to restore if hideEverything was never called on this form.
        If cadmeshVisibleList Is Nothing Or ringsetVisibleList Is Nothing Then
            Return
        End If

        For Each cadm As UU_CAD.CADMesh In cadmeshVisibleList
            cadm.Visible = True
        Next

        For Each ringset As RingSet In ringsetVisibleList
            ringset.Visible = True

        Next

        ' Clearing the lists makes a second call do nothing until the next hideEverything.
        cadmeshVisibleList.Clear()
        ringsetVisibleList.Clear()
    End Sub
#End Region

#Region "  Settings.ini Read/Write "
    Protected Sub WriteInteger(key As String, value As Integer, string_map As Dictionary(Of String, String))
        ' An existing key is overwritten.
        string_map(key) = value.ToString
    End Sub

    Protected Function ReadInteger(key As String, string_map As Dictionary(Of String, String)) As Integer?
        If string_map.ContainsKey(key) Then
            Dim i As Integer = 0
            If Integer.TryParse(string_map(key), i) Then
                Return i
            End If
        End If
        ' Nothing is returned both for a missing key and for a value that does not parse as an
        ' Integer.
        Return Nothing
    End Function
    Protected Function ReadString(key As String, string_map As Dictionary(Of String, String)) As String
        If string_map.ContainsKey(key) Then
            Return string_map.Item(key)
        End If
        Return Nothing
    End Function

#End Region
End Class
