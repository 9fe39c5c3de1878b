''' <summary>
''' Provides two independent string helpers with no shared state: one swaps three uppercase
''' lookalike characters for Turkish capitals, the other optionally blanks out punctuation.
''' </summary>
Module StringExtensions

    ''' <summary>
    ''' Replacements are case-sensitive and chained, so only the uppercase forms change; for example
    ''' "ÝZMÝR" becomes "İZMİR". A Nothing argument throws.
    ''' </summary>
    Function TurkceKarakter(ByVal Gelenveri As String) As String
        Return Gelenveri.Replace("Þ", "Ş").Replace("Ý", "İ").Replace("Ð", "Ğ")
    End Function

    ''' <summary>
    ''' Each listed character becomes one space, so length is kept and runs of punctuation leave
    ''' runs of spaces: "a-b.c" gives "a b c". With kontrol False the input, even Nothing, is
    ''' returned untouched.
    ''' </summary>
    Function OzelKarekter(ByVal deger As String, ByVal kontrol As Boolean) As String
        If kontrol = True Then
            deger = deger.Replace("/", " ")
            deger = deger.Replace("!", " ")
            deger = deger.Replace("#", " ")
            deger = deger.Replace("$", " ")
            deger = deger.Replace("&", " ")
            deger = deger.Replace("'", " ")
            deger = deger.Replace("(", " ")
            deger = deger.Replace(")", " ")
            deger = deger.Replace("*", " ")
            deger = deger.Replace("+", " ")
            deger = deger.Replace(",", " ")
            deger = deger.Replace(":", " ")
            deger = deger.Replace(";", " ")
            deger = deger.Replace("=", " ")
            deger = deger.Replace("?", " ")
            deger = deger.Replace("@", " ")
            deger = deger.Replace("[", " ")
            deger = deger.Replace("]", " ")
            deger = deger.Replace("-", " ")
            deger = deger.Replace("<", " ")
            deger = deger.Replace(">", " ")
            deger = deger.Replace("\", " ")
            deger = deger.Replace("{", " ")
            deger = deger.Replace("}", " ")
            deger = deger.Replace("%", " ")
            deger = deger.Replace("'", " ")
            deger = deger.Replace("""", " ")
            deger = deger.Replace("é", " ")
            deger = deger.Replace(".", " ")
        End If
        Return deger
    End Function
End Module
