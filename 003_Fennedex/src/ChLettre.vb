''' <summary>
''' Spells a whole number in French words with capitalised parts, such as 1234 as "Mille Deux Cent
''' Trente-Quatre". NBLT fills the word tables, clears the shared chaine, lets Decompose append
''' words to it and then tidies the spacing. Decompose handles milliards, millions, thousands and
''' hundreds, then the French tens bands. It calls itself on the leading count and then on the
''' remainder, so words come out largest group first.
''' </summary>
Module ChLettre
    Dim chiffre() As String
    Dim dizaine() As String
    ''' <summary>
    ''' Output buffer shared by NBLT and every Decompose call; NBLT must clear it before each
    ''' number.
    ''' </summary>
    Dim chaine As String
    ''' <summary>
    ''' Index 0 of both tables stays unset, so Decompose(0) appends only a space; the tables are
    ''' rebuilt on every NBLT call.
    ''' </summary>
    Private Sub init()
        ReDim dizaine(7)
        dizaine(1) = "Dix"
        dizaine(2) = "Vingt"
        dizaine(3) = "Trente"
        dizaine(4) = "Quarante"
        dizaine(5) = "Cinquante"
        dizaine(6) = "Soixante"
        ReDim chiffre(20)
        chiffre(1) = "Un"
        chiffre(2) = "Deux"
        chiffre(3) = "Trois"
        chiffre(4) = "Quatre"
        chiffre(5) = "Cinq"
        chiffre(6) = "Six"
        chiffre(7) = "Sept"
        chiffre(8) = "Huit"
        chiffre(9) = "Neuf"
        chiffre(10) = "Dix"
        chiffre(11) = "Onze"
        chiffre(12) = "Douze"
        chiffre(13) = "Treize"
        chiffre(14) = "Quatorze"
        chiffre(15) = "Quinze"
        chiffre(16) = "Seize"
        chiffre(17) = "Dix-sept"
        chiffre(18) = "Dix-huit"
        chiffre(19) = "Dix-neuf"
    End Sub
    ''' <summary>
    ''' nb must be 0 or more: a negative value falls to the last branch of Decompose and indexes
    ''' chiffre below zero.
    ''' </summary>
    Public Function NBLT(ByVal nb As Long) As String
        init() 'Intialisation des tableaux
        If nb = 0 Then
            NBLT = "Zéro"
        Else
            chaine = ""
            Decompose(nb) 'Appel de la fonction de décomposition
            'Elimination des espaces en trop
            chaine = Replace(Expression:=chaine, Find:="  ", Replacement:=" ")
            ' Joins tens to units: 42 builds " Quarante- Deux", which becomes "Quarante-Deux".
            chaine = Replace(Expression:=chaine, Find:="- ", Replacement:="-")
            NBLT = Trim(chaine)
        End If
    End Function
    ' Fonction de décomposition
    Private Function Decompose(ByVal Nombre As Long) As String
        Decompose = CStr(0)
        Dim unite As Long
        ' Pour les milliards
        If Nombre >= 10 ^ 9 Then
            ' Splits into the count of milliards and the lower nine digits; counts above 10 are
            ' spelled by recursion, counts up to 10 come from chiffre.
            unite = CLng(Nombre Mod 10 ^ 9)
            Nombre = Nombre \ 10 ^ 9
            If Nombre > 10 Then
                Call Decompose(Nombre)
            Else
                chaine = chaine & chiffre(Convert.ToInt16(Nombre))
            End If
            chaine = chaine & " Milliard"
            ' Plural only for two or more, so 1000000000 gives "Un Milliard".
            If Nombre > 1 Then chaine = chaine & "s"
            Call Decompose((unite))
            ' Pour les millions
        ElseIf (Nombre >= 10 ^ 6) Then
            unite = CLng(Nombre Mod 10 ^ 6)
            Nombre = Nombre \ 10 ^ 6
            If Nombre > 10 Then
                Call Decompose(Nombre)
            Else
                chaine = chaine & " " & chiffre(Convert.ToInt16(Nombre))
            End If
            chaine = chaine & " Million"
            If Nombre > 1 Then chaine = chaine & "s"
            Call Decompose((unite))
            ' Pour les milliers
        ElseIf (Nombre >= 10 ^ 3) Then
            unite = CLng(Nombre Mod 10 ^ 3)
            Nombre = Nombre \ 10 ^ 3
            ' A count of 1 adds no word, so 1000 reads "Mille", not "Un Mille".
            If Nombre > 10 Then
                Call Decompose(Nombre)
            ElseIf Nombre > 1 Then
                chaine = chaine & " " & chiffre(Convert.ToInt16(Nombre))
            End If
            chaine = RTrim(chaine)
            ' 200000 arrives here as " Deux Cents", and the s is dropped before Mille, giving
            ' "Deux Cent Mille".
            If chaine.EndsWith("Cents") Then chaine = chaine.Substring(0, chaine.Length - 1)
            chaine = chaine & " Mille"
            Call Decompose((unite))
            ' Pour les centaines
        ElseIf (Nombre >= 100) Then
            unite = Nombre Mod 100
            Nombre = Nombre \ 100
            If Nombre > 10 Then
                Call Decompose(Nombre)
            ElseIf Nombre > 1 Then
                chaine = chaine & " " & CStr(chiffre(Convert.ToInt16(Nombre)))
            End If
            chaine = chaine & " Cent"
            ' The s is added only for round hundreds: 200 gives "Deux Cents", 250 gives "Deux Cent
            ' Cinquante".
            If (Nombre > 1) And unite = 0 Then chaine = chaine & "s"
            Call Decompose((unite))
            ' Pour 80
        ElseIf (Nombre >= 80) And (Nombre < 100) Then
            ' 80 to 99 are counted in twenties: 93 is 4 twenties plus 13, " Quatre-vingt Treize".
            unite = CInt(Nombre Mod 20)
            Nombre = CLng(Nombre \ 20)
            If Nombre > 10 Then
                Call Decompose(Nombre)
            Else
                chaine = chaine & " " & CStr(chiffre(Convert.ToInt16(Nombre)))
            End If
            chaine = chaine & "-vingt"
            Call Decompose((unite))
            ' Pour les dizaines
        ElseIf (Nombre < 20) And (Nombre > 9) Then
            chaine = chaine & " " & chiffre(Convert.ToInt16(Nombre))
        ElseIf (Nombre > 19) And (Nombre < 70) Then
            unite = CInt(Nombre Mod 10)
            Nombre = Nombre \ 10
            If Nombre > 10 Then
                Call Decompose(Nombre)
            Else
                chaine = chaine & " " & CStr(dizaine(Convert.ToInt16(Nombre)))
            End If
            ' A unit of 1 takes "et" (21 gives "Vingt et Un"); any other non-zero unit takes a
            ' hyphen.
            If unite = 1 Then
                chaine = chaine & " et"
            ElseIf unite <> 0 Then
                chaine = chaine & "-"
            End If
            Call Decompose((unite))
            ' Pour 71 - 79
        ElseIf (Nombre >= 70) Then
            ' Only 70 to 79 reach here, built as Soixante plus 10 to 19: 71 gives "Soixante et
            ' Onze", 75 gives "Soixante Quinze".
            chaine = chaine & " Soixante"
            unite = CLng(Nombre - 60)
            If (unite = 1 Or unite = 11) Then chaine = chaine & " et"
            Call Decompose((unite))
        ElseIf (Nombre < 10) Then
            ' Units 1 to 9; 0 reads the unset chiffre(0) and adds only a space.
            chaine = chaine & " " & CStr(chiffre(Convert.ToInt16(Nombre)))
        End If
    End Function
End Module
