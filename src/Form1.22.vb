Partial Public Class Form1

    ' Applies the language file read into langlist: each line is ControlName=Text, and the named control or
    ' menu item of this window takes that caption. Unknown names and other lines are passed over.
    Sub UseLanguage()
        For Each line As String In langlist
            Dim eq As Integer = line.IndexOf("="c)
            If eq < 1 Then Continue For
            Try
                CallByName(Me, line.Substring(0, eq).Trim, CallType.Get).Text = line.Substring(eq + 1)
            Catch ex As MissingMemberException
            End Try
        Next
    End Sub

End Class
