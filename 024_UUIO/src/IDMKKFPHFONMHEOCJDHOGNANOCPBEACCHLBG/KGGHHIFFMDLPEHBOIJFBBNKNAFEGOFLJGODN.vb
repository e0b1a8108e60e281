' Runs two calls on a.bn while holding a lock on a.bn.asv, so that other code locking the same
' object cannot run between the a.bn.avv(False) call and the a.bn.aws call.
Namespace IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG
    Friend Class KGGHHIFFMDLPEHBOIJFBBNKNAFEGOFLJGODN

        Public Shared Function OHHPGIAGEBPLHGNDHKDFOKDGICHOFFBDKBNM(ByVal flag1 As Boolean,
                                                  ByVal flag2 As Boolean, ByVal flag3 As Boolean, ByVal flag4 As Boolean, ByVal flag5 As Boolean, ByVal flag6 As Boolean) As String
            SyncLock a.bn.asv
                a.bn.avv(False)
                ' The second flag is passed fourth, and flags three and four each move up one
                ' place.
                Return a.bn.aws(flag1, flag3, flag4, flag2, flag5, flag6)
            End SyncLock
        End Function

    End Class
End Namespace
