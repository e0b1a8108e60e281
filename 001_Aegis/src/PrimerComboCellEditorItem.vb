''' <summary>
''' Represents one entry of the primer combo cell editor, and the constructor always wraps the given
''' primer in a new facade. Name joins the facade's text with Status in square brackets, so primer
''' name P1 with Status Old gives P1[Old], while a Nothing or empty Status gives just P1. Name and
''' DatabaseID both fall back to an empty string when there is no primer.
''' </summary>
Public Class PrimerComboCellEditorItem

#Region "Persistent Constants"
    Public Const PI_PRIMER_FACADE = "PrimerFacade"
#End Region

    Public ReadOnly Property PrimerFacade As PrimerComboCellEditorPrimerFacade

    ''' <summary>An entry of the primer list: the primer behind its facade.</summary>
    Public Sub New(ByVal primer As UUBase.Common.Core.Primer)
        _PrimerFacade = New PrimerComboCellEditorPrimerFacade(primer)
    End Sub
#Region "Persistent Constants"
    Public Const PI_NAME = "Name"
#End Region

    Public ReadOnly Property Name As String
        Get
            Dim primer = PrimerFacade?.Primer
            If primer Is Nothing Then

                Return String.Empty
            End If
            Dim statusString = String.Format("[{0}]", Status)
            Return String.Format("{0}{1}", PrimerFacade.ToString,
                                    If(String.IsNullOrEmpty(Status), String.Empty, statusString))
        End Get
    End Property

    Public Property Status As String

#Region "Persistent Constants"
    Public Const PI_DATABASE_ID = "DatabaseID"
#End Region

    Public ReadOnly Property DatabaseID As String
        Get
            If PrimerFacade Is Nothing Then Return String.Empty
            Return PrimerFacade.DatabaseID
        End Get
    End Property

End Class
