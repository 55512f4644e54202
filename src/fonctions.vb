Module fonctions

    Public Function valeur_absolue(valeur As Integer)
        If valeur > 0 Then
            Return valeur
        Else
            Return -valeur
        End If
    End Function

    Public Sub sauvegarder_en_flux_direct_vers_tableau(nom_du_fichier_binaire As String, tableau As Array, Optional dossier_ As String = "")
        ' tableau peut etre un tableau de n'importe quoi à n'importe quelle dimension, ça s'appelle la serialization, il enregistre le tableau tel qu'il est en mémoire
        If dossier_ = "" Then : dossier_ = Form1.ApplicationStartuppath : End If
        Dim nom_complet As String = dossier_ + "\" + nom_du_fichier_binaire + ".nxb"
        If My.Computer.FileSystem.FileExists(nom_complet) Then
            ' The attribute is reset so a read-only file can still be deleted. OpenWrite does not
            ' truncate, so old bytes would otherwise remain after shorter data.
            SetAttr(nom_complet, vbNormal)
            System.IO.File.Delete(nom_complet)
        End If
        Using fs As System.IO.FileStream = System.IO.File.OpenWrite(nom_complet)
            Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            bf.Serialize(fs, tableau)
        End Using
    End Sub

    Public Sub charger_en_flux_vers_tableau(nom_du_fichier_binaire As String, ByRef tableau As Array, Optional dossier_ As String = "")
        ' tableau peut etre un tableau de n'importe quoi à n'importe quelle dimension
        If dossier_ = "" Then : dossier_ = Form1.ApplicationStartuppath : End If
        Dim nom_complet As String = dossier_ + "\" + nom_du_fichier_binaire + ".nxb"
        ' A missing file leaves tableau untouched.
        If My.Computer.FileSystem.FileExists(nom_complet) = False Then Exit Sub

        Using fs As System.IO.FileStream = System.IO.File.OpenRead(nom_complet)
            Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter With {.Binder = New liaison_types_simples}
            tableau = bf.Deserialize(fs)
        End Using
    End Sub

    Public Function jour_pour_fichier()     ' renvoie à partir de la date toute simple retournée par vb, la date au format YYMMDD
        Dim date_du_jour As String = Date.Now.ToString
        ' Expects Date.Now.ToString as "dd/MM/yyyy", so characters 9 and 10 are the year's last
        ' two digits, giving "yyMMdd".
        Return Mid(date_du_jour, 9, 2) + Mid(date_du_jour, 4, 2) + Left(date_du_jour, 2)
    End Function

    Public Function comparetaille(ByVal file1 As String, ByVal file2 As String) As Boolean
        Dim FileToCompare1 As New IO.FileInfo(file1)
        Dim FileToCompare2 As New IO.FileInfo(file2)
        If FileToCompare1.Length = FileToCompare2.Length Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function comparedate(date1 As String, date2 As String)
        If Left(date1, 10) <> Left(date2, 10) Then Return False
        ' If either string has no time part, matching the first 10 characters is enough.
        If Len(date1) > 18 And Len(date2) > 18 Then                                    ' les deux ont une heure précise
            ' Seconds since midnight, read from the "dd/MM/yyyy HH:mm:ss" layout, so 10:02:30
            ' gives 36150.
            Dim s1 As Integer = CInt(Mid(date1, 12, 2) * 60 * 60 + Mid(date1, 15, 2) * 60 + Mid(date1, 18, 2))
            Dim s2 As Integer = CInt(Mid(date2, 12, 2) * 60 * 60 + Mid(date2, 15, 2) * 60 + Mid(date2, 18, 2))
            ' More than 60 seconds apart counts as a different date.
            If valeur_absolue(s2 - s1) > 60 Then Return False
        End If
        Return True                                ' même si ils n'ont pas d'heure précise
    End Function

    Public Function nb_jours_écoulés(date_antérieure As Date)
        ' Whole days only. A future date gives zero or less.
        Return Now.Subtract(date_antérieure).Days
    End Function

    Public Function remplacer_caractere_suivant_position(ByRef texteoriginal As String, position_caractere As Integer, car_de_remplacement As String)
        Dim gauche, droite As String
        ' Position is 1-based, so ("abcde", 3, "X") gives "abXde".
        gauche = Left(texteoriginal, position_caractere - 1)
        droite = Right(texteoriginal, Len(texteoriginal) - position_caractere)
        Return gauche + car_de_remplacement + droite
    End Function

    Public Function chemin_dossier_racine(chemin_origin As String)
        ' renvoie le chemin d'accès jusqu'au premier dossier et seulement celui-ci, par exemple d:\dossier
        Dim chemin_racine As String
        Dim [long], i As Integer
        chemin_racine = Left(chemin_origin, 3)
        [long] = Len(chemin_origin)
        ' Starts after the "d:\" prefix, so "d:\a\b" gives "d:\a".
        For i = 4 To [long]
            If Mid(chemin_origin, i, 1) = "\" Then
                Return chemin_racine
            End If
            chemin_racine = chemin_racine + Mid(chemin_origin, i, 1)
        Next i
        Return chemin_racine
    End Function

    Public Function alea(entre As Integer, jusque As Integer, Optional randomiz As Boolean = False)
        If randomiz = True Then Randomize()
        ' Round spreads Rnd over entre..jusque inclusive, but each end gets about half the weight
        ' of an inner value.
        Return Math.Round(Rnd() * (jusque - entre) + entre)
    End Function

    Public Function dessiner_rectangle_plein(bit As Bitmap, couleur As Color, l As Integer, t As Integer, w As Integer, h As Integer)
        ' ce programme remplit un rectangle de l'image donnée avec la couleur donnée
        Using gr As Graphics = Graphics.FromImage(bit), pinceau As New SolidBrush(couleur)   ' creer graphics dans mon bmp
            gr.FillRectangle(pinceau, New Rectangle(l, t, w, h))
        End Using
        Return bit
    End Function

    Public Function méthode_setpixel(grande_image As Bitmap, petite_image As Bitmap, dx As Integer, dy As Integer)
        ' Pure magenta pixels of the small image are treated as transparent and skipped. FromArgb
        ' with three values gives full alpha.
        Dim TRANSPARENT As Color = Color.FromArgb(255, 0, 255)
        Dim colr As Color
        Dim i, j, largeur_petite, hauteur_petite, largeur_grande, hauteur_grande As Integer
        largeur_petite = petite_image.Width
        hauteur_petite = petite_image.Height
        largeur_grande = grande_image.Width
        hauteur_grande = grande_image.Height
        For i = 0 To largeur_petite - 1
            For j = 0 To hauteur_petite - 1
                colr = petite_image.GetPixel(i, j)
                If colr <> TRANSPARENT Then
                    ' Pixels that land outside the large image are dropped, so dx and dy may be
                    ' negative or past the edges.
                    If i + dx >= 0 And j + dy >= 0 And i + dx < largeur_grande And j + dy < hauteur_grande Then
                        grande_image.SetPixel(i + dx, j + dy, colr)
                    End If
                End If
            Next
        Next
        Return grande_image
    End Function

End Module

' Numbers, strings, dates and arrays of them are written with the format's own codes and never come
' here; any type that a .nxb file names is refused, since building it could run code.
Friend Class liaison_types_simples
    Inherits System.Runtime.Serialization.SerializationBinder

    Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
        Throw New System.Runtime.Serialization.SerializationException("Type refusé dans le fichier : " + typeName)
    End Function
End Class
