''' <summary>
''' Directory lookups shared by the reports.
''' </summary>
Module ActiveDirectory

    ''' <summary>
    ''' The domain's maximum password age (maxPwdAge on the domain root), as a positive span. The
    ''' directory stores it as a negative count of 100-nanosecond intervals; a search result gives it
    ''' as a number, where DirectoryEntry.Properties would give a COM large integer on Windows.
    ''' </summary>
    Public Function GetMaxPasswordAge() As TimeSpan
        Using root As New DirectoryEntry(""), searcher As New DirectorySearcher(root, "(objectClass=*)", {"maxPwdAge"}, SearchScope.Base)
            Return TimeSpan.FromTicks(Math.Abs(CLng(searcher.FindOne().Properties("maxPwdAge")(0))))
        End Using
    End Function

    ''' <summary>
    ''' The top-level OU of a distinguished name, the OU= part nearest the DC= parts; "" where there is none.
    ''' Escaped commas do not split the name.
    ''' </summary>
    Public Function GetRootOU(ByVal distinguishedName As String) As String
        Dim parts = Regex.Split(distinguishedName, "(?<!\\),")
        For i = parts.Length - 1 To 0 Step -1
            If parts(i).StartsWith("OU=", StringComparison.OrdinalIgnoreCase) Then Return parts(i).Substring(3)
        Next
        Return ""
    End Function
End Module
