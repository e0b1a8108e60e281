' Holds six double coefficients, grouped as scaling, Heelan and damage values, each behind a
' property that raises PropertyChanged only when its value actually changes. The private fields
' are shared state: the setters, writeToStream and the stream constructor all read or write them
' directly. writeToStream and the stream constructor must keep the same field order, because the
' binary layout carries no field names.
Imports System.ComponentModel
Imports System.IO

''' <summary>
''' Class used to store all required tuning coefficients.
''' </summary>
Public Class ModelTuningCoefficents
  Implements INotifyPropertyChanged

  ''' <summary>
  ''' The default coefficients: scaling beta 1, Heelan n 3, b 1 and a 2, damage alpha 2.5 and
  ''' beta 1.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Coefficients read from a stream written by <see cref="writeToStream"/>: an Int32 version,
  ''' then the six doubles in their written order.
  ''' </summary>
  Public Sub New(ByVal inputStream As System.IO.Stream)
    ' Not disposed: disposing the reader would close the caller's stream.
    Dim reader As New BinaryReader(inputStream)
    ' The version tag is read first, and a value below 1 leaves every field at its declared
    ' default without reading further bytes.
    Dim version As Integer = reader.ReadInt32()
    If version >= 1 Then
      ' The read order must mirror writeToStream exactly, or values land in the wrong fields, for
      ' example HeelanN in HeelanB. A version 1 record is 4 + 6 × 8 = 52 bytes.
      m_scalingBeta = reader.ReadDouble()
      m_heelanN = reader.ReadDouble()
      m_heelanB = reader.ReadDouble()
      m_heelanA = reader.ReadDouble()
      m_damageAlpha = reader.ReadDouble()
      m_damageBeta = reader.ReadDouble()
    End If
  End Sub

  ''' <summary>
  ''' Passed as the PropertyName of the change event, so listeners that filter by name can compare
  ''' against this constant.
  ''' </summary>
  Public Const SCALING_BETA_PROPERTY_IDENTIFIER As String = "ScalingBeta"
  Private m_scalingBeta As Double = 1.0
  Public Property ScalingBeta() As Double
    Get
      Return m_scalingBeta
    End Get
    Set(ByVal value As Double)
      ' The comparison is exact, so assigning the current value raises no event, while going from
      ' 3.0 to 3.0000001 raises one.
      If m_scalingBeta = value Then Exit Property
      m_scalingBeta = value
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(SCALING_BETA_PROPERTY_IDENTIFIER))
    End Set
  End Property

  Public Const HEELAN_N_PROPERTY_IDENTIFIER As String = "HeelanN"
  Private m_heelanN As Double = 3
  Public Property HeelanN() As Double
    Get
      Return m_heelanN
    End Get
    Set(ByVal value As Double)
      If m_heelanN = value Then Exit Property
      m_heelanN = value
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(HEELAN_N_PROPERTY_IDENTIFIER))
    End Set
  End Property

  Public Const HEELAN_B_PROPERTY_IDENTIFIER As String = "HeelanB"
  Private m_heelanB As Double = 1
  Public Property HeelanB() As Double
    Get
      Return m_heelanB
    End Get
    Set(ByVal value As Double)
      If m_heelanB = value Then Exit Property
      m_heelanB = value
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(HEELAN_B_PROPERTY_IDENTIFIER))
    End Set
  End Property

  Public Const HEELAN_A_PROPERTY_IDENTIFIER As String = "HeelanA"
  Private m_heelanA As Double = 2
  Public Property HeelanA() As Double
    Get
      Return m_heelanA
    End Get
    Set(ByVal value As Double)
      If m_heelanA = value Then Exit Property
      m_heelanA = value
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(HEELAN_A_PROPERTY_IDENTIFIER))
    End Set
  End Property

  Public Const DAMAGE_ALPHA_PROPERTY_IDENTIFIER As String = "DamageAlpha"
  Private m_damageAlpha As Double = 2.5
  Public Property DamageAlpha() As Double
    Get
      Return m_damageAlpha
    End Get
    Set(ByVal value As Double)
      If m_damageAlpha = value Then Exit Property
      m_damageAlpha = value
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(DAMAGE_ALPHA_PROPERTY_IDENTIFIER))
    End Set
  End Property

  Public Const DAMAGE_BETA_PROPERTY_IDENTIFIER As String = "DamageBeta"
  Private m_damageBeta As Double = 1
  Public Property DamageBeta() As Double
    Get
      Return m_damageBeta
    End Get
    Set(ByVal value As Double)
      If m_damageBeta = value Then Exit Property
      m_damageBeta = value
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(DAMAGE_BETA_PROPERTY_IDENTIFIER))
    End Set
  End Property

  ''' <summary>
  ''' Writes the data of the class to a stream.
  ''' </summary>
  ''' <param name="outputStream">Pointer to output stream.</param>
  Public Sub writeToStream(ByVal outputStream As System.IO.Stream)
    Dim writer As New BinaryWriter(outputStream)
    ' The literal 1 is an Integer, so this writes the 4-byte Int32 version tag that the
    ' constructor reads before the doubles.
    writer.Write(1)
    writer.Write(m_scalingBeta)
    writer.Write(m_heelanN)
    writer.Write(m_heelanB)
    writer.Write(m_heelanA)
    writer.Write(m_damageAlpha)
    writer.Write(m_damageBeta)
  End Sub

  ''' <summary>
  ''' Each setter raises this with its matching identifier constant, and RaiseEvent does nothing
  ''' when no handler is attached.
  ''' </summary>
  Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
End Class
