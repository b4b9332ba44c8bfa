''' <summary>
''' RepBio returns text T with every occurrence of S replaced by P.
''' </summary>
Module Bio
    Function TranslitArabeVersFrancais(ByVal arabe As String) As String

    End Function

    Function RepBio(ByVal T As String, ByVal S As String, ByVal P As String)

        RepBio = Replace(Expression:=T, Find:=S, Replacement:=P)

    End Function

End Module
