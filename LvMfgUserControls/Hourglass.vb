' Counts nested ShowHourglass calls so the wait cursor is restored only when the count returns to
' zero, or at once when force resets it.
Option Compare Text

Public Module Hourglass

    Private iCount_ As Int16

    Sub ShowHourglass()
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        iCount_ += 1
    End Sub

    Sub ReleaseHourglass(Optional ByVal force As Boolean = False)
        If force Then
            iCount_ = 0
        Else
            iCount_ -= 1
        End If

        If iCount_ = 0 Then
            Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub

End Module
