Imports System.ComponentModel
Imports System.Threading
Imports System.Threading.Tasks
Imports calmeZo.Licensing.Api.Services
Imports calmeZo.Licensing.Client.Base
Imports calmeZo.Licensing.Client.Services
Imports calmeZo.Licensing.Client.Services.Interfaces
Imports calmeZo.Licensing.Common.Base
Imports calmeZo.Licensing.Common.Extensions
Imports calmeZo.Licensing.Models.Schema
Imports calmeZo.UI.Controls.Modules
Imports calmeZo.Utilities.Logging
Imports LicensingServer
Imports Aegis.Licensing
Imports Aegis.Licensing.Managers
Imports UI_Strings = Aegis.My.Resources.UI_Strings

Namespace Aegis.Licensing

    Partial Public Class LicensingTests

        <Fact>
        Public Sub TheConnectionCheckReportsTheServerDown()
            Using diagnostics As New Global.Aegis.ConnectionDiagnosticsStep()
                Dim shown As New List(Of String)
                Dim completed As Boolean
                AddHandler diagnostics.DisplayErrorTextRequest, Sub(s, e) shown.Add(e.Message)
                AddHandler diagnostics.RegistrationCompleted, Sub(s, e) completed = True

                ' The retry link of the connection row asks the server again.
                GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                    Invoke(diagnostics.Controls.Find("lbl_retry_connection", True).Single(), {EventArgs.Empty})
                Pump(Function() shown.Count > 0)

                Assert.Contains("GET /health", _server.Requests)
                Assert.Equal({String.Format(UI_Strings.str_TheServerIsOfflinePleaseCheckToMakeSureItSTurnedOnAndBothItAndYourMachineAreConnectedToTheNetworkAndThenTryAgain0, "")}, shown)
                Assert.Equal(CircularProgressBarStatus.Fail, Find(Of calmeZo.UI.Controls.ProgressBars.CircularProgressBarWithCheckMarks)(diagnostics, "progress_connect").Status)
                Assert.False(completed)
            End Using
        End Sub

    End Class

End Namespace
