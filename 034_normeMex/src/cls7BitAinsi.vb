''' <summary>
''' Tableau de correspondance entre les caractères 7 bits (+ table étendue),
''' et la table Ainsi (latin, ISO-8859-1)
''' On n'inclut pas les caractères d'accentuation associés au caractère de base
''' </summary>
Public Class cls7BitAinsi
    ''' <summary>
    ''' All four tables are keyed by the Ansi code that Asc returns and hold the 7-bit code, so '$'
    ''' (36) gives 2. SortedList.Add throws if the key is already in the same table.
    ''' </summary>
    Private listChar As New SortedList
    Private listReplaceChar As New SortedList
    ''' <summary>
    ''' This table holds strings rather than codes, so one Ansi character becomes two 7-bit
    ''' characters.
    ''' </summary>
    Private listReplaceByChar2 As New SortedList
    Private listExtendedChar As New SortedList
    ''' <summary>
    ''' Each Ansi code appears in only one table. If a code were added to a second table,
    ''' Get7BitFromAinsi would stop at the first match and the other entry would never be used.
    ''' </summary>
    Sub New()
        'Ajout de caractères (clé = code 7 bits, valeur = code ainsi)
        listChar.Add(36, 2) '$
        listChar.Add(64, 0) '@
        listExtendedChar.Add(91, 60) '[
        listExtendedChar.Add(92, 47) '\
        listExtendedChar.Add(93, 62) ']
        listExtendedChar.Add(94, 20) '^
        listChar.Add(95, 17) '_
        listReplaceChar.Add(96, 39) '`
        listExtendedChar.Add(123, 40) '{
        listExtendedChar.Add(124, 64) '|
        listExtendedChar.Add(125, 41) '}
        listExtendedChar.Add(126, 61) '~
        listReplaceChar.Add(127, 63)
        listExtendedChar.Add(128, 101) '€
        'caractères à remplacer par 2 caractères ansi qu'il faut traiter en dernier
        listReplaceByChar2.Add(140, "OE") 'Œ => OE
        listReplaceChar.Add(145, 39) '‘
        listReplaceChar.Add(146, 39) '’
        listReplaceChar.Add(147, 34) '“
        listReplaceChar.Add(148, 34) '”
        ' Both '~' (126) and '˜' (152) give extended code 61. The reverse lookup returns 126
        ' because it comes first in key order.
        listExtendedChar.Add(152, 61) '˜
        listReplaceByChar2.Add(156, "oe") 'œ
        listChar.Add(161, 64) '¡
        listChar.Add(163, 1) '£
        listChar.Add(164, 36) '¤
        listChar.Add(165, 3) '¥
        listChar.Add(167, 95) '§
        listReplaceChar.Add(168, 34) '¨
        listReplaceChar.Add(180, 39) '´
        listReplaceChar.Add(181, 117) 'µ
        listChar.Add(191, 96) '¿
        listReplaceChar.Add(192, 14) 'À
        listReplaceChar.Add(193, 14) 'Á
        listReplaceChar.Add(194, 14) 'Â
        listReplaceChar.Add(195, 14) 'Ã
        listChar.Add(196, 91) 'Ä
        listChar.Add(197, 14) 'Å
        listChar.Add(198, 28) 'Æ
        listReplaceChar.Add(199, 67) 'Ç
        listReplaceChar.Add(200, 69) 'È
        listChar.Add(201, 31) 'É
        listReplaceChar.Add(202, 69) 'Ê
        listReplaceChar.Add(203, 69) 'Ë
        listReplaceChar.Add(204, 73) 'Ì
        listReplaceChar.Add(205, 73) 'Í
        listReplaceChar.Add(206, 73) 'Î
        listReplaceChar.Add(207, 73) 'Ï
        listChar.Add(209, 93) 'Ñ
        listReplaceChar.Add(210, 79) 'Ò
        listReplaceChar.Add(211, 79) 'Ó
        listReplaceChar.Add(212, 79) 'Ô
        listReplaceChar.Add(213, 79) 'Õ
        listChar.Add(214, 92) 'Ö
        listReplaceChar.Add(215, 120) '×
        listChar.Add(216, 11) 'Ø
        listReplaceChar.Add(217, 85) 'Ù
        listReplaceChar.Add(218, 85) 'Ú
        listReplaceChar.Add(219, 85) 'Û
        listChar.Add(220, 94) 'Ü
        listReplaceChar.Add(221, 89) 'Ý
        listChar.Add(223, 30) 'ß
        listChar.Add(224, 127) 'à
        listReplaceChar.Add(225, 15) 'á
        listReplaceChar.Add(226, 15) 'â
        listReplaceChar.Add(227, 15) 'ã
        listChar.Add(228, 123) 'ä
        listChar.Add(229, 15) 'å
        listChar.Add(230, 29) 'æ
        listChar.Add(231, 9) 'ç
        listChar.Add(232, 4) 'è
        listChar.Add(233, 5) 'é
        listReplaceChar.Add(234, 101) 'ê
        listReplaceChar.Add(235, 101) 'ë
        listChar.Add(236, 7) 'ì
        listReplaceChar.Add(237, 105) 'í
        listReplaceChar.Add(238, 105) 'î
        listReplaceChar.Add(239, 105) 'ï
        listChar.Add(241, 125) 'ñ
        listChar.Add(242, 8) 'ò
        listReplaceChar.Add(243, 111) 'ó
        listReplaceChar.Add(244, 111) 'ô
        listReplaceChar.Add(245, 111) 'õ
        listChar.Add(246, 124) 'ö
        listReplaceChar.Add(247, 47) '÷
        listChar.Add(248, 12) 'ø
        listChar.Add(249, 6) 'ù
        listReplaceChar.Add(250, 117) 'ú
        listReplaceChar.Add(251, 117) 'û
        listChar.Add(252, 126) 'ü
        listReplaceChar.Add(253, 121) 'ý
        listReplaceChar.Add(255, 121) 'ÿ
    End Sub
    Public Function Get7BitFromAinsi(ByVal strC As Char) As String
        'retourne la chaine du code ANSI 7 bits correspondant, caractère simple autant que possible, sinon code étendu précédé de ESC
        Dim str As String
        Try
            ' Asc and Chr use the system ANSI code page, so the tables only hold when that page is
            ' Windows Latin.
            If listChar.ContainsKey(Asc(strC)) Then
                str = Chr(listChar.Item(Asc(strC)))
            ElseIf listReplaceChar.ContainsKey(Asc(strC)) Then
                str = Chr(listReplaceChar.Item(Asc(strC)))
            ElseIf listReplaceByChar2.ContainsKey(Asc(strC)) Then
                str = listReplaceByChar2.Item(Asc(strC))
            ElseIf listExtendedChar.ContainsKey(Asc(strC)) Then
                ' An extended code is sent as ESC (27) followed by the code, so '€' (128) becomes
                ' ESC + Chr(101).
                str = ChrW(27) & Chr(listExtendedChar.Item(Asc(strC)))
            Else
                ' A character with no entry is returned unchanged.
                str = strC
            End If
        Catch
        End Try
        Return str
    End Function
    ''' <summary>
    ''' Only listChar and listExtendedChar are searched, so substitutes are never reversed. 'À' sent
    ''' as 14 comes back as 'Å' (197).
    ''' </summary>
    Public Function GetAinsiCodeFrom7BitCode(ByVal int7BitCode As Integer, ByVal blnExtendedChar As Boolean) As Integer
        'renvoie le code Ainsi correspondant au code 7bit (fourni comme entrée), selon qu'il s'agit d'un code étendu ou non
        Dim Index As Integer
        Dim int As Integer
        Try
            If blnExtendedChar Then
                'recherche du code parmi les caractères 7bit étendus
                If listExtendedChar.ContainsValue(int7BitCode) Then
                    ' IndexOfValue returns the first match in key order, which decides between
                    ' keys that share a value.
                    Index = listExtendedChar.IndexOfValue(int7BitCode)
                    int = listExtendedChar.GetKey(Index)
                Else
                    ' A code with no entry is returned as is, so it is read as the same Ansi code.
                    int = int7BitCode
                End If
            Else
                'recherche parmi les caractères 7 bits simples
                If listChar.ContainsValue(int7BitCode) Then
                    Index = listChar.IndexOfValue(int7BitCode)
                    int = listChar.GetKey(Index)
                Else
                    int = int7BitCode
                End If
            End If
        Catch
        End Try
        Return int
    End Function
End Class
