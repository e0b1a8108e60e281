' Shows an integer as label text: IntegerValue parses and formats the Text of the inherited
' LabelX. MinimumValue and MaximumValue hold a range, and their setters only keep the minimum
' below the maximum; nothing in this class checks IntegerValue against that range.
Imports System.ComponentModel
Imports System.ComponentModel.Design

Imports DevComponents.DotNetBar

Namespace Common.BindingComponents
<System.ComponentModel.LicenseProvider(GetType(ControlLicenseProvider))>
Public Class IntegerDotNetLabel
    Inherits LabelX

    Private Const WM_PASTE As Integer = &H302

    Shared Sub New()
        ' Checked once per type on first use; throws when no license is granted.
        LicenseManager.Validate(GetType(IntegerDotNetLabel))
    End Sub

#Region "Properties"

    Public Property IntegerValue() As Integer
        Get
            Dim isValue As Integer
            ' Empty or non-numeric text, or a number outside the Integer range, reads as 0.
            If Integer.TryParse(Text, isValue) Then
                Return isValue
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            Text = value.ToString()
        End Set
    End Property

    Private m_MaximumValue As Integer
    Public Property MaximumValue() As Integer
        Get
            Return m_MaximumValue
        End Get
        Set(ByVal value As Integer)
            ' Both bounds start at 0, so the order of setting matters: for the range 5 to 10, set
            ' MaximumValue = 10 first, because MinimumValue = 5 would throw while the maximum is
            ' still 0.
            If value <= m_MinimumValue Then
                Throw New ArgumentException(My.Resources.MaxLessThanMinError)
            End If

            m_MaximumValue = value
        End Set
    End Property

    Private m_MinimumValue As Integer
    Public Property MinimumValue() As Integer
        Get
            Return m_MinimumValue
        End Get
        Set(ByVal value As Integer)
            If value >= m_MaximumValue Then
                Throw New ArgumentException(My.Resources.MinGreaterThanMaxError)
            End If

            m_MinimumValue = value
        End Set
    End Property

#End Region

End Class
End Namespace
