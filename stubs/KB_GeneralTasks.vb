' Replacement for the maker's KB_GeneralTasks assembly, which can't be had here: the one member
' that frmIndexMgr calls, written from its caller.
Namespace KB_GeneralTasks

    Public Class CTasks
        ''' <summary>
        ''' Returns str with each of &amp; &lt; &gt; " ' replaced by _.
        ''' </summary>
        Public Function mstrReplaceSpecialCharecters(ByVal str As String) As String
            Dim strChar As String
            For Each strChar In New String() {"&", "<", ">", """", "'"}
                str = Replace(str, strChar, "_")
            Next
            Return str
        End Function
    End Class

End Namespace
