' Flat data-package form of PointConditionalStyle, holding the criteria string, the visibility
' flag and the nested style. It converts in both directions and hands the style to PointOptionsDp.
' Loading Nothing returns Nothing.
Imports System.Runtime.CompilerServices

Namespace Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings

    Public Class PointConditionalStyleDp

#Region "Properties"

        Public Property Criteria As String

        Public Property Visible As Boolean

        Public Property Style As PointOptionsDp

#End Region

#Region "Datapackage API"

        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Shared Function GetDataPackage(p As PointConditionalStyle) As PointConditionalStyleDp

            ' p must not be Nothing. p.Style is passed to PointOptionsDp.GetDataPackage, which
            ' reads its members directly.
            Return New PointConditionalStyleDp() With {
                                                    .Criteria = p.Criteria,
                                                    .Visible = p.Visible,
                                                    .Style = PointOptionsDp.GetDataPackage(p.Style)
                                                }

        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Shared Function LoadFromDataPackage(dataPackage As PointConditionalStyleDp) As PointConditionalStyle

            If dataPackage IsNot Nothing Then

                ' A Nothing Style in the package becomes a Nothing Style on the result, because
                ' PointOptionsDp.LoadFromDataPackage returns Nothing for it.
                Return New PointConditionalStyle() With {
                                                    .Criteria = dataPackage.Criteria,
                                                    .Visible = dataPackage.Visible,
                                                    .Style = PointOptionsDp.LoadFromDataPackage(dataPackage.Style)
                                                }

            Else

                Return Nothing

            End If

        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Shared Function GetAcceptableTypeNames() As String()

            ' Returns the full name of the live PointConditionalStyle class, not of this
            ' data-package class.
            Return {GetType(PointConditionalStyle).ToString}

        End Function

#End Region

    End Class

End Namespace
