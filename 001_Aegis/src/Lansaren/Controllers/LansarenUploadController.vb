Imports System.ComponentModel
Imports System.Threading
Imports System.Threading.Tasks
Imports LansarenApi = Lansaren.Api.Services
Imports LansarenData = Lansaren.Data.Entities

Namespace Lansaren.Controllers

    ''' <summary>
    ''' The upload of a ring set's rings to the Lansaren drilling-data service: signing in, the
    ''' user's sites, then the ring set as a drive (stope) of the chosen site, each selected ring
    ''' posted with its holes; one result row per ring (ExportResults).
    ''' </summary>
    Public Class LansarenUploadController
        Implements INotifyPropertyChanged

        Public Delegate Sub ExportRingsProcessEndedEventHandler()

        Public Event ExportRingsProcessEnded As ExportRingsProcessEndedEventHandler
        Public Event AuthenticationEvent(status As LoginStatus)
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>The outcome of one ring's upload, as the results grid shows it.</summary>
        Public Class ExportResult
            Public Sub New(ringName As String, status As String, message As String, link As String)
                Me.RingName = ringName
                Me.Status = status
                Me.Message = message
                Me.Link = link
            End Sub

            Public ReadOnly Property RingName As String
            Public ReadOnly Property Status As String
            Public ReadOnly Property Message As String
            Public ReadOnly Property Link As String
        End Class

        ''' <summary>
        ''' The selection controller is made before anything else so its RingsSelected event can be
        ''' hooked at once. Reports whose rehydration gives Nothing are dropped, and a ring set
        ''' without a scenario or project gives an empty list.
        ''' </summary>
        Public Sub New(ringSet As RingSet)
            SelectRingsController = New ExportSelectRingsController() With {.RingSet = ringSet}
            AddHandler SelectRingsController.RingsSelected, AddressOf OnRingsSelected
            Dim project As Project = ringSet?.Scenario?.Project
            Reports = If(project Is Nothing, New List(Of Report)(), project.BinaryReports.Select(Function(b) b.RehydrateReport()).Where(Function(r) r IsNot Nothing).ToList())
        End Sub

        Public ReadOnly Property SelectRingsController As ExportSelectRingsController
        Public ReadOnly Property Reports As List(Of Report)
        Public Property SelectedReport As Report
        Public Property Username As String
        Public ReadOnly Property AuthenticationError As String
        Public ReadOnly Property ExportResults As New BindingList(Of ExportResult)()

        ''' <summary>The drive the ring set was uploaded to (0 before an upload).</summary>
        Public ReadOnly Property LansarenStope As Integer

        Private _sites As ICollection(Of LansarenData.Site) = New List(Of LansarenData.Site)()
        Public ReadOnly Property Sites As ICollection(Of LansarenData.Site)
            Get
                Return _sites
            End Get
        End Property

        Private _siteId As Integer
        Public Property LansarenSiteId As Integer
            Get
                Return _siteId
            End Get
            Set(value As Integer)
                If _siteId = value Then Return
                _siteId = value
                OnPropertyChanged(NameOf(LansarenSiteId))
            End Set
        End Property

        Private _duplicates As Boolean
        ''' <summary>Two of the selected rings share a name, so the drive could not tell them apart.</summary>
        Public Property DuplicateItemsSelected As Boolean
            Get
                Return _duplicates
            End Get
            Private Set(value As Boolean)
                If _duplicates = value Then Return
                _duplicates = value
                OnPropertyChanged(NameOf(DuplicateItemsSelected))
            End Set
        End Property

        Private Sub OnPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Sub OnRingsSelected(sender As Object, e As EventArgs)
            Dim rings As List(Of RingEntity) = SelectRingsController.SelectedRings
            ' This is true when two selected rings share an Id, and false when there is no
            ' selection. The private setter raises PropertyChanged only when the value flips.
            DuplicateItemsSelected = rings IsNot Nothing AndAlso rings.GroupBy(Function(r) r.Id).Any(Function(g) g.Count() > 1)
        End Sub

        Public Async Function SignIn(user As String, password As String) As Task
            Username = user
            ' The error is cleared before StartAuthentication so a listener never sees the
            ' previous attempt's message.
            _AuthenticationError = Nothing
            RaiseEvent AuthenticationEvent(LoginStatus.StartAuthentication)
            Try
                Await LansarenApi.LansarenService.AuthenticationService.LoginAsync(user, password)
            Catch ex As Exception
                _AuthenticationError = ex.Message
            End Try
            If LansarenApi.LansarenService.AuthenticationService.IsAuthenticated Then
                RaiseEvent AuthenticationEvent(LoginStatus.Authenticated)
            Else
                ' An exception's message wins. The service's own error description is used only
                ' when LoginAsync returned without throwing but left the user unauthenticated.
                If _AuthenticationError Is Nothing Then _AuthenticationError = LansarenApi.LansarenService.AuthenticationService.AuthenticationError?.ErrorDescription
                RaiseEvent AuthenticationEvent(LoginStatus.ErrorAuthenticating)
            End If
        End Function

        Public Sub SignOut()
            LansarenApi.LansarenService.AuthenticationService.ClearCredentials()
            ' The site list is replaced, not cleared, and PropertyChanged is raised so bound lists
            ' empty after sign-out.
            _sites = New List(Of LansarenData.Site)()
            OnPropertyChanged(NameOf(Sites))
            RaiseEvent AuthenticationEvent(LoginStatus.NotAuthenticated)
        End Sub

        Public Async Function RetrieveSites() As Task
            Dim sites As ICollection(Of LansarenData.Site) = Await LansarenApi.LansarenService.SitesService.GetSitesAsync()
            ' A Nothing result from the service becomes an empty list, so Sites is never Nothing.
            _sites = If(sites, New List(Of LansarenData.Site)())
            OnPropertyChanged(NameOf(Sites))
        End Function

        ''' <summary>
        ''' The ring set becomes a drive of the chosen site and each selected ring is posted to it;
        ''' a cancellation stops before the next ring. ExportRingsProcessEnded is raised at the end.
        ''' </summary>
        Public Async Function ExportRings(token As CancellationToken) As Task
            ' Results are cleared and the stope reset first, so a run that fails before the drive
            ' exists reports 0.
            ExportResults.Clear()
            _LansarenStope = 0
            Dim ringSet As RingSet = SelectRingsController.RingSet
            Try
                ' The drive is named after the ring set's ID and placed in the currently chosen
                ' LansarenSiteId.
                Dim drive As LansarenData.Drive = Await LansarenApi.LansarenService.DriveService.PostDriveAsync(New LansarenData.Drive With {.Name = ringSet.ID, .SiteId = LansarenSiteId})
                If drive Is Nothing Then
                    ' No drive means one Error row under the ring set's name and no ring is
                    ' posted. The Finally block still raises ExportRingsProcessEnded.
                    ExportResults.Add(New ExportResult(ringSet.ID, My.Resources.UI_Strings.str_Error, String.Empty, String.Empty))
                    Return
                End If
                _LansarenStope = drive.Id
                ' Every ring gets the same link, to the drive's page. For example, site 5 and
                ' drive 12 give a path ending in /SiteDetails/5/StopeDetails/12.
                Dim link As String = String.Format("{0}/SiteMap/SiteDetails/{1}/StopeDetails/{2}", LansarenApi.LansarenService.SiteUrl, LansarenSiteId, drive.Id)
                For Each ring As RingEntity In SelectRingsController.SelectedRings
                    ' The token is checked only between rings and is not passed to PostRingAsync,
                    ' so a ring already being posted finishes. Rows already added stay, and the
                    ' outer handler appends a Stop row.
                    token.ThrowIfCancellationRequested()
                    Dim posted As LansarenData.Ring = Nothing
                    Dim message As String = String.Empty
                    Try
                        posted = Await LansarenApi.LansarenService.RingsService.PostRingAsync(ToLansarenRing(ring, drive.Id))
                    Catch ex As Exception When Not TypeOf ex Is OperationCanceledException
                        message = ex.Message
                    End Try
                    ' A ring counts as OK only when the service returned it. The message is empty
                    ' when the service returned Nothing without throwing.
                    ExportResults.Add(New ExportResult(ring.Id, If(posted Is Nothing, My.Resources.UI_Strings.str_Error, "OK"), message, If(posted Is Nothing, String.Empty, link)))
                Next
            Catch ex As OperationCanceledException
                ExportResults.Add(New ExportResult(ringSet.ID, My.Resources.UI_Strings.str_Stop, String.Empty, String.Empty))
            Catch ex As Exception
                ExportResults.Add(New ExportResult(ringSet.ID, My.Resources.UI_Strings.str_Error, ex.Message, String.Empty))
            Finally
                RaiseEvent ExportRingsProcessEnded()
            End Try
        End Function

        Private Shared Function ToDegrees(radians As Double) As Double
            ' This converts radians to degrees, so π/2 gives 90.
            Return radians * 180.0 / System.Math.PI
        End Function

        ''' <summary>The ring with its holes: name, facing azimuth, and each hole's planned length, bearing, dip, breakthrough, collar and toe.</summary>
        Private Shared Function ToLansarenRing(ring As RingEntity, driveId As Integer) As LansarenData.Ring
            Dim holes As New List(Of LansarenData.Hole)()
            ' A ring entity without a Ring is still posted, with an empty hole list.
            If ring.Ring IsNot Nothing Then
                For Each hole As Hole In ring.Ring.Holes
                    ' The azimuth already comes in degrees, while dip and dump are converted from
                    ' radians. Every hole carries the ring's dump. A missing collar or toe leaves
                    ' those coordinates Nothing.
                    holes.Add(New LansarenData.Hole With {
                        .Name = hole.Id,
                        .Comment = hole.Comments,
                        .TargetLength = hole.length,
                        .TargetAzimuth = hole.CalculateHoleAzimuthDegrees(),
                        .TargetDip = ToDegrees(hole.CalculateAngleFromHorizontal()),
                        .TargetDump = ToDegrees(ring.Dump),
                        .TargetBreakThrough = hole.Breakthrough,
                        .StartX = hole.Collar?.x, .StartY = hole.Collar?.y, .StartZ = hole.Collar?.z,
                        .EndX = hole.Toe?.x, .EndY = hole.Toe?.y, .EndZ = hole.Toe?.z})
                Next
            End If
            ' The facing azimuth is narrowed to Single after conversion to degrees.
            Return New LansarenData.Ring With {
                .Name = ring.Id,
                .FacingAzimuth = CSng(ToDegrees(ring.Azimuth)),
                .DriveId = driveId,
                .Holes = holes}
        End Function

    End Class

End Namespace
