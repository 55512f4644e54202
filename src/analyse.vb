' Converts single characters between two encodings: a fixed character-for-character substitution
' table, and a numbering of the 62 characters A–Z, a–z and 0–9 as 1 to 62.
' pseudolettre_vers_lettre maps one character through the substitution table and returns anything
' outside the table unchanged. nombre_vers_lettre and lettre_vers_nombre are exact inverses of
' each other over 1..62. The methods share no state and can be called in any order. A letter or
' digit that comes out of the substitution can be passed to lettre_vers_nombre to get its index,
' but its punctuation and accented outputs give 0 there.
Partial Module analyse


    ''' <summary>
    ''' Compares the whole argument against 75 distinct one-character keys (26 upper-case, 26
    ''' lower-case, 10 digits and 13 symbols) and returns the paired character. The outputs are the
    ''' same 75 characters, so the table reorders that set one to one. Strings longer than one
    ''' character, empty strings and characters outside the set match nothing and come back as
    ''' given.
    ''' </summary>
    Public Function pseudolettre_vers_lettre(ByVal pseudolettre As String)
        ' Setting the result to the input first is what lets unmatched input pass through
        ' unchanged; without it those calls would return Nothing.
        pseudolettre_vers_lettre = pseudolettre
        ' These are separate If statements rather than ElseIf, so all 75 run on every call. Each
        ' one tests the original parameter, not the result so far, so a mapped value is never
        ' re-mapped by a later line: "m" becomes "A", and the later test for "A" still sees "m".
        ' Because the keys are distinct, at most one test matches.
        If pseudolettre = "m" Then pseudolettre_vers_lettre = "A"
        If pseudolettre = "z" Then pseudolettre_vers_lettre = "B"
        If pseudolettre = "H" Then pseudolettre_vers_lettre = "C"
        If pseudolettre = "E" Then pseudolettre_vers_lettre = "D"
        If pseudolettre = "v" Then pseudolettre_vers_lettre = "E"
        If pseudolettre = "e" Then pseudolettre_vers_lettre = "F"
        If pseudolettre = "t" Then pseudolettre_vers_lettre = "G"
        If pseudolettre = "!" Then pseudolettre_vers_lettre = "H"
        If pseudolettre = "c" Then pseudolettre_vers_lettre = "I"
        If pseudolettre = "y" Then pseudolettre_vers_lettre = "J"
        If pseudolettre = "a" Then pseudolettre_vers_lettre = "K"
        If pseudolettre = "D" Then pseudolettre_vers_lettre = "L"
        If pseudolettre = "S" Then pseudolettre_vers_lettre = "M"
        If pseudolettre = "I" Then pseudolettre_vers_lettre = "N"
        If pseudolettre = "4" Then pseudolettre_vers_lettre = "O"
        If pseudolettre = "8" Then pseudolettre_vers_lettre = "P"
        If pseudolettre = "N" Then pseudolettre_vers_lettre = "Q"
        If pseudolettre = "p" Then pseudolettre_vers_lettre = "R"
        If pseudolettre = "o" Then pseudolettre_vers_lettre = "S"
        If pseudolettre = "Y" Then pseudolettre_vers_lettre = "T"
        If pseudolettre = "s" Then pseudolettre_vers_lettre = "U"
        If pseudolettre = "J" Then pseudolettre_vers_lettre = "V"
        If pseudolettre = "0" Then pseudolettre_vers_lettre = "W"
        If pseudolettre = "d" Then pseudolettre_vers_lettre = "X"
        If pseudolettre = "i" Then pseudolettre_vers_lettre = "Y"
        If pseudolettre = "&" Then pseudolettre_vers_lettre = "Z"
        ' "Z" maps to "a" while "z" maps to "B": the upper and lower case of one letter are
        ' separate keys with unrelated outputs.
        If pseudolettre = "Z" Then pseudolettre_vers_lettre = "a"
        If pseudolettre = "5" Then pseudolettre_vers_lettre = "b"
        If pseudolettre = "F" Then pseudolettre_vers_lettre = "c"
        If pseudolettre = "+" Then pseudolettre_vers_lettre = "d"
        If pseudolettre = "Q" Then pseudolettre_vers_lettre = "e"
        If pseudolettre = "è" Then pseudolettre_vers_lettre = "f"
        If pseudolettre = "k" Then pseudolettre_vers_lettre = "g"
        If pseudolettre = "j" Then pseudolettre_vers_lettre = "h"
        If pseudolettre = "=" Then pseudolettre_vers_lettre = "i"
        If pseudolettre = "V" Then pseudolettre_vers_lettre = "j"
        If pseudolettre = "7" Then pseudolettre_vers_lettre = "k"
        If pseudolettre = "U" Then pseudolettre_vers_lettre = "l"
        If pseudolettre = "b" Then pseudolettre_vers_lettre = "m"
        If pseudolettre = "O" Then pseudolettre_vers_lettre = "n"
        If pseudolettre = "n" Then pseudolettre_vers_lettre = "o"
        If pseudolettre = "x" Then pseudolettre_vers_lettre = "p"
        If pseudolettre = "u" Then pseudolettre_vers_lettre = "q"
        If pseudolettre = "W" Then pseudolettre_vers_lettre = "r"
        If pseudolettre = "B" Then pseudolettre_vers_lettre = "s"
        If pseudolettre = "X" Then pseudolettre_vers_lettre = "t"
        If pseudolettre = "f" Then pseudolettre_vers_lettre = "u"
        If pseudolettre = "M" Then pseudolettre_vers_lettre = "v"
        If pseudolettre = "1" Then pseudolettre_vers_lettre = "w"
        If pseudolettre = "g" Then pseudolettre_vers_lettre = "x"
        If pseudolettre = "2" Then pseudolettre_vers_lettre = "y"
        If pseudolettre = "é" Then pseudolettre_vers_lettre = "z"
        ' From here the outputs are the digits 0 to 9, then 13 punctuation and accented
        ' characters. Of these, only the digits have a position in lettre_vers_nombre.
        If pseudolettre = "w" Then pseudolettre_vers_lettre = "0"
        If pseudolettre = "C" Then pseudolettre_vers_lettre = "1"
        If pseudolettre = "/" Then pseudolettre_vers_lettre = "2"
        If pseudolettre = "," Then pseudolettre_vers_lettre = "3"
        If pseudolettre = "9" Then pseudolettre_vers_lettre = "4"
        If pseudolettre = "-" Then pseudolettre_vers_lettre = "5"
        If pseudolettre = "K" Then pseudolettre_vers_lettre = "6"
        If pseudolettre = "*" Then pseudolettre_vers_lettre = "7"
        If pseudolettre = "l" Then pseudolettre_vers_lettre = "8"
        If pseudolettre = "G" Then pseudolettre_vers_lettre = "9"
        If pseudolettre = "P" Then pseudolettre_vers_lettre = "-"
        If pseudolettre = "T" Then pseudolettre_vers_lettre = "/"
        If pseudolettre = ";" Then pseudolettre_vers_lettre = "\"
        If pseudolettre = "h" Then pseudolettre_vers_lettre = "+"
        If pseudolettre = "A" Then pseudolettre_vers_lettre = ","
        If pseudolettre = "r" Then pseudolettre_vers_lettre = "é"
        If pseudolettre = ":" Then pseudolettre_vers_lettre = "è"
        If pseudolettre = "q" Then pseudolettre_vers_lettre = "="
        If pseudolettre = "3" Then pseudolettre_vers_lettre = ";"
        If pseudolettre = "R" Then pseudolettre_vers_lettre = ":"
        If pseudolettre = "6" Then pseudolettre_vers_lettre = "!"
        If pseudolettre = "L" Then pseudolettre_vers_lettre = "&"
        ' Keys and outputs use the same symbol set; for example "\" is a key here and also the
        ' output of the ";" entry above.
        If pseudolettre = "\" Then pseudolettre_vers_lettre = "*"

    End Function

    ''' <summary>
    ''' Returns the character at position nbtemp in the order A–Z, a–z, 0–9, counting from 1. Any
    ''' number outside 1..62, including 0, matches no test, so the local string is never assigned
    ''' and Nothing is returned.
    ''' </summary>
    Public Function nombre_vers_lettre(ByVal nbtemp As Integer)

        '-----------------------------------TRANSFORME UN NOMBRE(1 2 3 4) EN LETTRE MAJUSCULE OU MINUSCULE------------------       
        Dim lettre As String

        If nbtemp = 1 Then lettre = "A"
        If nbtemp = 2 Then lettre = "B"
        If nbtemp = 3 Then lettre = "C"
        If nbtemp = 4 Then lettre = "D"
        If nbtemp = 5 Then lettre = "E"
        If nbtemp = 6 Then lettre = "F"
        If nbtemp = 7 Then lettre = "G"
        If nbtemp = 8 Then lettre = "H"
        If nbtemp = 9 Then lettre = "I"
        If nbtemp = 10 Then lettre = "J"
        If nbtemp = 11 Then lettre = "K"
        If nbtemp = 12 Then lettre = "L"
        If nbtemp = 13 Then lettre = "M"
        If nbtemp = 14 Then lettre = "N"
        If nbtemp = 15 Then lettre = "O"
        If nbtemp = 16 Then lettre = "P"
        If nbtemp = 17 Then lettre = "Q"
        If nbtemp = 18 Then lettre = "R"
        If nbtemp = 19 Then lettre = "S"
        If nbtemp = 20 Then lettre = "T"
        If nbtemp = 21 Then lettre = "U"
        If nbtemp = 22 Then lettre = "V"
        If nbtemp = 23 Then lettre = "W"
        If nbtemp = 24 Then lettre = "X"
        If nbtemp = 25 Then lettre = "Y"
        If nbtemp = 26 Then lettre = "Z"
        ' Lower case starts at 27, so the nth lowercase letter is 26 + n; for example, 30 gives
        ' "d", the 4th.
        If nbtemp = 27 Then lettre = "a"
        If nbtemp = 28 Then lettre = "b"
        If nbtemp = 29 Then lettre = "c"
        If nbtemp = 30 Then lettre = "d"
        If nbtemp = 31 Then lettre = "e"
        If nbtemp = 32 Then lettre = "f"
        If nbtemp = 33 Then lettre = "g"
        If nbtemp = 34 Then lettre = "h"
        If nbtemp = 35 Then lettre = "i"
        If nbtemp = 36 Then lettre = "j"
        If nbtemp = 37 Then lettre = "k"
        If nbtemp = 38 Then lettre = "l"
        If nbtemp = 39 Then lettre = "m"
        If nbtemp = 40 Then lettre = "n"
        If nbtemp = 41 Then lettre = "o"
        If nbtemp = 42 Then lettre = "p"
        If nbtemp = 43 Then lettre = "q"
        If nbtemp = 44 Then lettre = "r"
        If nbtemp = 45 Then lettre = "s"
        If nbtemp = 46 Then lettre = "t"
        If nbtemp = 47 Then lettre = "u"
        If nbtemp = 48 Then lettre = "v"
        If nbtemp = 49 Then lettre = "w"
        If nbtemp = 50 Then lettre = "x"
        If nbtemp = 51 Then lettre = "y"
        If nbtemp = 52 Then lettre = "z"
        ' Digits start at 53, so digit k is 53 + k: 53 gives "0" and 62 gives "9".
        If nbtemp = 53 Then lettre = "0"
        If nbtemp = 54 Then lettre = "1"
        If nbtemp = 55 Then lettre = "2"
        If nbtemp = 56 Then lettre = "3"
        If nbtemp = 57 Then lettre = "4"
        If nbtemp = 58 Then lettre = "5"
        If nbtemp = 59 Then lettre = "6"
        If nbtemp = 60 Then lettre = "7"
        If nbtemp = 61 Then lettre = "8"
        If nbtemp = 62 Then lettre = "9"

        ' A Nothing result means the number was outside 1..62, and callers must handle it rather
        ' than a character.
        Return lettre
    End Function

    ''' <summary>
    ''' Inverse of nombre_vers_lettre: returns the 1-based position of lettre in the order A–Z, a–z,
    ''' 0–9. So nombre_vers_lettre(lettre_vers_nombre(c)) gives c back for each of those 62
    ''' characters.
    ''' </summary>
    Public Function lettre_vers_nombre(ByVal lettre As String)

        ' An Integer starts at 0, and 0 is not a valid position. It is therefore the result for
        ' any input that matches no test: symbols, accented letters, and empty or multi-character
        ' strings.
        Dim nbtemp As Integer

        If lettre = "A" Then nbtemp = 1
        If lettre = "B" Then nbtemp = 2
        If lettre = "C" Then nbtemp = 3
        If lettre = "D" Then nbtemp = 4
        If lettre = "E" Then nbtemp = 5
        If lettre = "F" Then nbtemp = 6
        If lettre = "G" Then nbtemp = 7
        If lettre = "H" Then nbtemp = 8
        If lettre = "I" Then nbtemp = 9
        If lettre = "J" Then nbtemp = 10
        If lettre = "K" Then nbtemp = 11
        If lettre = "L" Then nbtemp = 12
        If lettre = "M" Then nbtemp = 13
        If lettre = "N" Then nbtemp = 14
        If lettre = "O" Then nbtemp = 15
        If lettre = "P" Then nbtemp = 16
        If lettre = "Q" Then nbtemp = 17
        If lettre = "R" Then nbtemp = 18
        If lettre = "S" Then nbtemp = 19
        If lettre = "T" Then nbtemp = 20
        If lettre = "U" Then nbtemp = 21
        If lettre = "V" Then nbtemp = 22
        If lettre = "W" Then nbtemp = 23
        If lettre = "X" Then nbtemp = 24
        If lettre = "Y" Then nbtemp = 25
        If lettre = "Z" Then nbtemp = 26
        ' Case matters here: "a" gives 27 while "A" gives 1.
        If lettre = "a" Then nbtemp = 27
        If lettre = "b" Then nbtemp = 28
        If lettre = "c" Then nbtemp = 29
        If lettre = "d" Then nbtemp = 30
        If lettre = "e" Then nbtemp = 31
        If lettre = "f" Then nbtemp = 32
        If lettre = "g" Then nbtemp = 33
        If lettre = "h" Then nbtemp = 34
        If lettre = "i" Then nbtemp = 35
        If lettre = "j" Then nbtemp = 36
        If lettre = "k" Then nbtemp = 37
        If lettre = "l" Then nbtemp = 38
        If lettre = "m" Then nbtemp = 39
        If lettre = "n" Then nbtemp = 40
        If lettre = "o" Then nbtemp = 41
        If lettre = "p" Then nbtemp = 42
        If lettre = "q" Then nbtemp = 43
        If lettre = "r" Then nbtemp = 44
        If lettre = "s" Then nbtemp = 45
        If lettre = "t" Then nbtemp = 46
        If lettre = "u" Then nbtemp = 47
        If lettre = "v" Then nbtemp = 48
        If lettre = "w" Then nbtemp = 49
        If lettre = "x" Then nbtemp = 50
        If lettre = "y" Then nbtemp = 51
        If lettre = "z" Then nbtemp = 52
        ' Digit k gives 53 + k, so "5" gives 58.
        If lettre = "0" Then nbtemp = 53
        If lettre = "1" Then nbtemp = 54
        If lettre = "2" Then nbtemp = 55
        If lettre = "3" Then nbtemp = 56
        If lettre = "4" Then nbtemp = 57
        If lettre = "5" Then nbtemp = 58
        If lettre = "6" Then nbtemp = 59
        If lettre = "7" Then nbtemp = 60
        If lettre = "8" Then nbtemp = 61
        If lettre = "9" Then nbtemp = 62

        ' A 0 result passed back to nombre_vers_lettre yields Nothing, not a character.
        Return nbtemp
    End Function


End Module
