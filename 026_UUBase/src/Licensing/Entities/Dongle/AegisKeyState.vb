Imports UUBase.Licensing.Interfaces.Dongle

Namespace Licensing.Entities.Dongle

    ''' <summary>A dongle's state read as an AEGIS licence: its type, dates and features.</summary>
    Public Class AegisKeyState
        Implements IAegisKeyState

        ''' <summary>
        ''' TrialLicense is a second name for the value 2, so comparing against either name matches
        ''' the same licence code.
        ''' </summary>
        Public Enum LicenseTypeOptions As UShort
            Unknown = 0
            FULL = 1
            TRIAL = 2
            TrialLicense = TRIAL
            NON_DISPLAY_ONLY = 3
        End Enum

        ''' <summary>The AEGIS features a dongle licenses, one bit each of the key's feature word.</summary>
        <Flags>
        Public Enum AegisFeatures As UInteger
            ''' <summary>
            ''' Each member is a distinct power of two, so features combine by bits. For example, a
            ''' feature word of 10 means BlockModelViewing (2) plus Comparison (8).
            ''' </summary>
            None = 0
            BasicDesigner = 1
            BlockModelViewing = 2
            BlockModelEvaluation = 4
            Comparison = 8
            FitFields = 16
            AdvancedIsosurface = 32
            AdvancedCosting = 64
            Break = 128
        End Enum

        ''' <summary>
        ''' The constructor copies the fields of the given key one by one into a new KeyState. Later
        ''' changes to the key that was passed in do not show here. Only IsDonglePresent and
        ''' TrialDaysLeft change afterwards, and only through this class.
        ''' </summary>
        Private ReadOnly _key As KeyState

        Public Sub New(key As IKeyState)
            _key = New KeyState With {
                .IsDonglePresent = key.IsDonglePresent,
                .SerialNumber = key.SerialNumber,
                .LicenseCode = key.LicenseCode,
                .Version = key.Version,
                .ExpiryDate = key.ExpiryDate,
                .TrialDaysLeft = key.TrialDaysLeft,
                .Features = key.Features}
            ' The given key's exceptions are added item by item into the new key's list.
            _key.Exceptions.AddRange(key.Exceptions)
        End Sub

        Public Property IsDonglePresent As Boolean Implements IAegisKeyState.IsDonglePresent
            Get
                Return _key.IsDonglePresent
            End Get
            Set(value As Boolean)
                _key.IsDonglePresent = value
            End Set
        End Property

        Public ReadOnly Property SerialNumber As UShort Implements IAegisKeyState.SerialNumber
            Get
                Return _key.SerialNumber
            End Get
        End Property

        Public ReadOnly Property LicenseType As LicenseTypeOptions Implements IAegisKeyState.LicenseType
            Get
                ' Codes without a member, such as 7, read as Unknown instead of producing an
                ' undefined enum value. Enum.IsDefined throws ArgumentException if LicenseCode is
                ' of an integer type other than UShort, the enum's underlying type.
                Return If([Enum].IsDefined(GetType(LicenseTypeOptions), _key.LicenseCode), CType(_key.LicenseCode, LicenseTypeOptions), LicenseTypeOptions.Unknown)
            End Get
        End Property

        Public ReadOnly Property AegisVersion As Integer Implements IAegisKeyState.AegisVersion
            Get
                Return _key.Version
            End Get
        End Property

        Public ReadOnly Property ExpiryDate As Date? Implements IAegisKeyState.ExpiryDate
            Get
                Return _key.ExpiryDate
            End Get
        End Property

        ''' <summary>The key reported its licence expired, or its expiry date is past.</summary>
        Public ReadOnly Property IsExpired As Boolean Implements IAegisKeyState.IsExpired
            Get
                ' Either source counts as expired. The date test is strict, so an expiry date of
                ' today is still valid, while one dated yesterday makes IsExpired True.
                Return _key.Exceptions.OfType(Of KeyLok.DongleDateExpiredException)().Any() OrElse
                    (_key.ExpiryDate.HasValue AndAlso _key.ExpiryDate.Value < Date.Today)
            End Get
        End Property

        Public ReadOnly Property TrialDaysLeft As Integer Implements IAegisKeyState.TrialDaysLeft
            Get
                Return _key.TrialDaysLeft
            End Get
        End Property

        Public ReadOnly Property DongleExceptions As List(Of Exception) Implements IAegisKeyState.DongleExceptions
            Get
                ' This returns the live list, so exceptions a caller adds to it also change what
                ' IsExpired reports.
                Return _key.Exceptions
            End Get
        End Property

        Private Function Has(feature As AegisFeatures) As Boolean
            ' Every bit of the requested feature must be set. For example, with a feature word of
            ' 10, And 8 gives 8 (True) and And 4 gives 0 (False). Asking for None always returns
            ' True.
            Return (CType(_key.Features, AegisFeatures) And feature) = feature
        End Function

        Public ReadOnly Property HasBasicDesigner As Boolean Implements IAegisKeyState.HasBasicDesigner
            Get
                Return Has(AegisFeatures.BasicDesigner)
            End Get
        End Property

        ''' <summary>
        ''' This is a second name for HasBasicDesigner and is not part of the interface.
        ''' </summary>
        Public ReadOnly Property HasDesignerBasic As Boolean
            Get
                Return HasBasicDesigner
            End Get
        End Property

        Public ReadOnly Property HasBlockModelViewing As Boolean Implements IAegisKeyState.HasBlockModelViewing
            Get
                Return Has(AegisFeatures.BlockModelViewing)
            End Get
        End Property

        Public ReadOnly Property HasBlockModelEvaluation As Boolean Implements IAegisKeyState.HasBlockModelEvaluation
            Get
                Return Has(AegisFeatures.BlockModelEvaluation)
            End Get
        End Property

        Public ReadOnly Property HasComparison As Boolean Implements IAegisKeyState.HasComparison
            Get
                Return Has(AegisFeatures.Comparison)
            End Get
        End Property

        Public ReadOnly Property HasFitFields As Boolean Implements IAegisKeyState.HasFitFields
            Get
                Return Has(AegisFeatures.FitFields)
            End Get
        End Property

        Public ReadOnly Property HasAdvancedIsosurface As Boolean Implements IAegisKeyState.HasAdvancedIsosurface
            Get
                Return Has(AegisFeatures.AdvancedIsosurface)
            End Get
        End Property

        Public ReadOnly Property HasAdvancedCosting As Boolean Implements IAegisKeyState.HasAdvancedCosting
            Get
                Return Has(AegisFeatures.AdvancedCosting)
            End Get
        End Property

        Public ReadOnly Property HasBreak As Boolean Implements IAegisKeyState.HasBreak
            Get
                Return Has(AegisFeatures.Break)
            End Get
        End Property

        ''' <summary>Uses up one trial day: the key is written with one day less.</summary>
        Public Sub DecrementTrialDays() Implements IAegisKeyState.DecrementTrialDays
            ' The reduced count is set on the object returned by Clone and written first. _key is
            ' updated only after WriteKey returns, so its count follows what was written.
            Dim used = _key.Clone()
            ' Max keeps the count from going below zero: 3 becomes 2, and 0 stays 0.
            used.TrialDaysLeft = System.Math.Max(0, _key.TrialDaysLeft - 1)
            KeyLok.WriteKey(used)
            _key.TrialDaysLeft = used.TrialDaysLeft
        End Sub

        ''' <summary>The key's serial number, licence type, version, expiry and features, one a line.</summary>
        Public Function BasicString() As String Implements IAegisKeyState.BasicString
            Dim sb As New Text.StringBuilder()
            sb.AppendLine(String.Format("Serial number: {0}", SerialNumber))
            sb.AppendLine(String.Format("License type: {0}", LicenseType))
            sb.AppendLine(String.Format("Version: {0}", AegisVersion))
            ' The format {0:d} writes the expiry as a short date in the current culture.
            If ExpiryDate.HasValue Then sb.AppendLine(String.Format("Expiry date: {0:d}", ExpiryDate.Value))
            ' The trial-days line appears only for code 2, whichever of its two names is used.
            If LicenseType = LicenseTypeOptions.TRIAL Then sb.AppendLine(String.Format("Trial days left: {0}", TrialDaysLeft))
            ' ToString of a Flags value lists the names of the set bits, so 10 gives
            ' "BlockModelViewing, Comparison". A word containing a bit with no member, such as
            ' 256, is written as a number.
            sb.AppendLine(String.Format("Features: {0}", CType(_key.Features, AegisFeatures)))
            Return sb.ToString()
        End Function

    End Class

End Namespace
