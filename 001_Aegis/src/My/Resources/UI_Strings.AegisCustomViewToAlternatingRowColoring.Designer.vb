Option Explicit On

Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Aegis_Custom_View() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4860), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Data_Files() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4864), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Delete_Active_Blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4868), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Delete_Active_Ring_Set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4872), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Delete_Active_Scenario() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4876), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Delete_Block_Model_Evaluation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4880), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Delete_Break_Cavity() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4884), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Delete_Field() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4888), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Delete_Report_Page() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4892), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Delete_Selected_Report() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4896), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Delete_Slot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4900), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Duplicate_Bit_Diameters() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4904), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Email_Exception() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4908), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_encountered_an_error_while() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4912), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Error() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4916), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Error1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4920), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Exception_Occurred() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4924), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Exception_Occurred1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4928), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Fields() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4932), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Import_Not_Point_or_Triangle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4936), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Information_Request() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4940), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Intersection_Issue() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4944), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_IREDES_Quality_Report() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4948), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_is_newer_than_the_one_available() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4952), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_is_up_to_date() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4956), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Iso_surface() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4960), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Isosurface() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4964), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_License_Expiration_Pending() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4968), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_License_file() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4972), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_License_Information_txt() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4976), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_License_Information_txt_txt() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4980), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_License_Issue() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4984), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_License_Request() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4988), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Licensing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4992), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Move_Slot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(4996), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Network_Connection_Problem() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5000), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_New_Database_Item() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5004), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_No_Void_Wireframes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5008), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5012), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Remove_Slot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5016), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Reports_Invisible_Gallery() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5020), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Reports_Invisible_Gallery1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5024), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Second_Instance_Warning() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5028), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Settings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5032), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Settings_Attached() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5036), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_settings_backup() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5040), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Settings_Generated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5044), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Stope_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5048), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Style_Color_Tint() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5052), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Templates() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5056), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_was_unable_to_generate_CSV_file() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5060), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_will_attempt_to_repair_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5064), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Window_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5068), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AegisCannotFindAHostServerToConnectToPleaseGoBackAndTryAgain() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5072), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AegisCanNotProceedWithoutAtLeastABasicDesignerLicenseDoYouWantToCloseAegis() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5076), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AegisCouldNotBorrowAValidAnalyzerLicenseBecauseThereAreNoAvailableAnalyzerLicensesOnTheServerPleaseContactYourSystemAdministratorAboutAcquiringMoreAnalyzerLicensesPressFinishToProceedWithoutAAnalyzerLicenseOrRetryToCheckWithTheServerAgainForAnyAvailableAnalyzerLicenses() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5080), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AegisCouldNotBorrowAValidAnalyzerLicensePleaseClickRetryIfYouWouldLikeToTryAgainOrFinishIfYouWouldLikeToProceedWithJustABasicDesignerLicense() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5084), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AegisCouldNotBorrowAValidDesignerLicenseBecauseThereAreNoAvailableDesignerLicensesOnTheServerPleaseContactYourSystemAdministratorAboutAcquiringMoreDesignerLicensesAegisCanNotProceedWithoutAtLeastABasicDesignerLicensePleaseClickRetryToTryAgain() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5088), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AegisIsNotConnectedOrRegisteredWithTheServerAndUnableToRenewMissingLicenses() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5092), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AegisIsNotConnectedWithTheServerAndAsSuchIsUnableToReturnAAnalyzerLicense() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5096), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AegisIsNotCurrentlyConnectedToTheServerPleaseMakeSureTheServerIsRunningAndYouAreConnectedBeforeAttemptingToLockAnAnalyzerLicense() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5100), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AegisIsNotCurrentlyConnectedToTheServerPleaseMakeSureTheServerIsRunningAndYouAreConnectedBeforeAttemptingToUnlockAnAnalyzerLicense() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5104), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AegisWasUnableToBorrowADesignerLicenseFromTheServerPleaseCheckThatTheServerHasLicensesAvailableThenClickRetryToTryAgain() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5108), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AegisWasUnableToBorrowAnAnalyzerCertificate() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5112), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AegisWasUnableToCheckInYourAnalyzerLicenseWithoutInvalidatingYourDesignerLicenseAsWellTheOperationHasBeenCanceled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5116), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AegisWasUnableToCheckInYourLicensesBecauseYouAreNotConnectedToTheServerPleaseCheckYourNetworkConnectionAndTryAgainOrPressCloseToCloseAegisAnyways() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5120), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AegisWasUnableToRegisterWithTheServerPleaseGoBackAndTryAgain() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5124), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AegisWasUnableToRegisterYouWithTheLicenseServer0() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5128), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AegisWasUnableToRenewYourAnalyzerLicenseWouldYouLikeToRenewYourLicense() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5132), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AegisWasUnableToReturnAllTheBorrowedLicenseCertificatesWouldYouLikeToTryAgain() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5136), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_After_moving_the_rings_some_of_them_are() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5140), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_After_moving_the_rings_some_of_them_are1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5144), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ageis_Error() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5148), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Alias() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5152), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Align_slot_to_ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5156), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Align_View() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5160), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aligned() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5164), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_All() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5168), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_All_Available_Bit_Diameters() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5172), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_All_changes_will_be_lost() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5176), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_All_changes_will_be_lost_Proceed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5180), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_All_Costs() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5184), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_All_Costs_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5188), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_All_Costs_Ringset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5192), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_All_Costs_Scenario() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5196), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_all_delays() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5200), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_all_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5204), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_All_Holes_on_a_Ring_if_Any_of_Them_Are_Part_of_a_Blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5208), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_All_Holes1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5212), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_All_of_the_holes_didn_change_because() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5216), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_All_Rings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5220), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Allocating_Memory() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5224), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Allow_the_user_to_change_how_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5228), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Allows_the_user_to_assign_charges_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5232), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Allows_the_user_to_change_the_window() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5236), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Allows_the_user_to_copy_all_of_the_input() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5240), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Allows_the_user_to_view_every_survey() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5244), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AllowTheUserToChangeDelayTimesOnAllChargesInTheScenario() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5248), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AllowTheUserToSaveLoadParametersUsedInThisForm() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5252), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Alphabetical() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5256), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Alphabetical_Sequence() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5260), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_already_exists_Please_choose() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5264), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Alternate_check_state_of_rings_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5268), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Alternating() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5272), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Alternating_Left_And_Right_Sides() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5276), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Alternating_Row_Background_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5280), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Alternating_Row_Coloring_for_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5284), resourceCulture)
            End Get
        End Property

    End Class

End Namespace
