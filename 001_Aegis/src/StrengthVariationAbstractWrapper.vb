' Defines the common shape of a labelled, grouped row with five column texts (Minus30, Minus15,
' Mean, Plus15, Plus30) and a comment. Subclasses write the column text into the protected fields
' and must notify for it themselves, since those five properties have no setters. Group and
' Comments notify on change through the inherited OnPropertyChanged. CopyRowData turns a row into
' one delimited line, asking the subclass for each column's text and taking the unit name from the
' inherited UnitConverter and DisplayUnit.
Imports System.Text
Imports CalteNor
Imports calmeZo.Utilities.Strings

Public MustInherit Class StrengthVariationAbstractWrapper
    Inherits AbstractRowUnitObject
    Implements ICopyRowData

    ''' <summary>A row with its label and the group it is shown under.</summary>
    Protected Sub New(name As String, group As String)
        ' Fields are set directly, so building a row raises no PropertyChanged.
        _name = name
        _group = group
    End Sub

    Public Const PI_NAME As String = NameOf(Name)

    Public ReadOnly Property Name As String
        Get
            Return _name
        End Get
    End Property

    Public Const PI_MINUS_30 As String = NameOf(Minus30)

    Public ReadOnly Property Minus30 As String
        Get
            Return _minus30
        End Get
    End Property

    Public Const PI_MINUS_15 As String = NameOf(Minus15)

    Public ReadOnly Property Minus15 As String
        Get
            Return _minus15
        End Get
    End Property

    Public Const PI_MEAN As String = NameOf(Mean)

    Public ReadOnly Property Mean As String
        Get
            Return _mean
        End Get
    End Property

    Public Const PI_PLUS_15 As String = NameOf(Plus15)

    Public ReadOnly Property Plus15 As String
        Get
            Return _plus15
        End Get
    End Property

    Public Const PI_PLUS_30 As String = NameOf(Plus30)

    Public ReadOnly Property Plus30 As String
        Get
            Return _plus30
        End Get
    End Property

    Public Const PI_GROUP As String = NameOf(Group)

    Public Property Group As String
        Get
            Return _group
        End Get
        Set(value As String)
            ' VB string equality treats Nothing and an empty string as equal, so switching between
            ' them raises no notification.
            If value = _group Then Return
            _group = value
            OnPropertyChanged(PI_GROUP)
        End Set
    End Property

    Public Const PI_COMMENTS As String = NameOf(Comments)

    Public Property Comments As String
        Get
            Return _comments
        End Get
        Set(value As String)
            If _comments = value Then Return
            _comments = value
            OnPropertyChanged(PI_COMMENTS)
        End Set
    End Property

    Public MustOverride Sub Clear()

    ''' <summary>
    ''' The line is name, unit name, the five column texts and the comment: with a tab delimiter
    ''' that is eight fields and seven tabs, with no trailing delimiter. The builder is returned so
    ''' a caller can append the line to more text.
    ''' </summary>
    Public Function CopyRowData(delimiter As Char) As StringBuilder Implements ICopyRowData.CopyRowData
        Dim result = New StringBuilder()
        result.Append(Name)
        result.Append(delimiter)
        result.Append(UnitConverter.getName(DisplayUnit))
        result.Append(delimiter)
        ' Column text comes from the abstract Get methods rather than the cached display
        ' properties, so the copied form can differ from what is shown.
        result.Append(GetMinus30String(delimiter))
        result.Append(delimiter)
        result.Append(GetMinus15String(delimiter))
        result.Append(delimiter)
        result.Append(GetMeanString(delimiter))
        result.Append(delimiter)
        result.Append(GetPlus15String(delimiter))
        result.Append(delimiter)
        result.Append(GetPlus30String(delimiter))
        result.Append(delimiter)
        ' A Nothing comment still yields an empty last field, which keeps the field count fixed.
        If Comments Is Nothing Then
            result.Append(String.Empty)
        Else
            result.Append(Comments.CleanForClipboard())
        End If
        Return result
    End Function

    ''' <summary>
    ''' Each gets the delimiter in use; the pattern-value subclass ignores it.
    ''' </summary>
    Protected MustOverride Function GetMinus30String(delimiter As Char) As String
    Protected MustOverride Function GetMinus15String(delimiter As Char) As String
    Protected MustOverride Function GetMeanString(delimiter As Char) As String
    Protected MustOverride Function GetPlus15String(delimiter As Char) As String
    Protected MustOverride Function GetPlus30String(delimiter As Char) As String

    Protected _name As String
    Protected _minus30 As String
    Protected _minus15 As String
    Protected _mean As String
    Protected _plus15 As String
    Protected _plus30 As String
    Protected _group As String
    Protected _comments As String
End Class
