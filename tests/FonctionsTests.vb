''' <summary>
''' Tests the fonctions helpers against a temporary folder and the fr-FR culture in which the
''' day-first date strings below are written. The constructor creates the folder and sets the
''' culture, and Dispose removes the folder. The tests cover array files, date and size comparisons,
''' small string and number helpers, and bitmap drawing.
''' </summary>
Public Class FonctionsTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own random folder.
    ''' </summary>
    ReadOnly dossier As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Sub New()
        Directory.CreateDirectory(dossier)
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fr-FR")
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        ' A test leaves a file read-only, which would make the recursive delete fail, so
        ' attributes are reset first.
        For Each fichier In Directory.GetFiles(dossier)
            File.SetAttributes(fichier, FileAttributes.Normal)
        Next
        Directory.Delete(dossier, True)
    End Sub

    <Fact>
    Sub Un_tableau_sauvegarde_se_recharge_tel_quel()
        Dim tableau(,) As Integer = {{1, 2, 3}, {4, 5, 6}}
        fonctions.sauvegarder_en_flux_direct_vers_tableau("essai", tableau, dossier)
        Dim relu As Array = Nothing
        fonctions.charger_en_flux_vers_tableau("essai", relu, dossier)
        Assert.Equal(2, relu.Rank)
        ' Equal compares the arrays element by element, so values and the 2-by-3 layout must both
        ' survive.
        Assert.Equal(tableau, relu)
    End Sub

    <Fact>
    Sub Un_fichier_absent_laisse_le_tableau_intact()
        Dim tableau As Array = New String() {"a", "b"}
        ' Loading a missing name must neither throw nor replace the caller's array.
        fonctions.charger_en_flux_vers_tableau("absent", tableau, dossier)
        Assert.Equal(New String() {"a", "b"}, tableau)
    End Sub

    <Fact>
    Sub Un_fichier_existant_en_lecture_seule_est_remplace()
        fonctions.sauvegarder_en_flux_direct_vers_tableau("essai", New Integer() {1, 2, 3, 4, 5, 6, 7, 8, 9}, dossier)
        Dim fichier = Directory.GetFiles(dossier)(0)
        File.SetAttributes(fichier, FileAttributes.ReadOnly)
        ' Saving over the read-only file must succeed and clear its read-only flag.
        fonctions.sauvegarder_en_flux_direct_vers_tableau("essai", New Integer() {7}, dossier)
        Assert.False(File.GetAttributes(fichier).HasFlag(FileAttributes.ReadOnly))
        fonctions.sauvegarder_en_flux_direct_vers_tableau("neuf", New Integer() {7}, dossier)
        ' A fresh save of the same one-element array gives the expected length. An equal length
        ' shows that the old nine-element content was truncated rather than partly overwritten.
        Assert.Equal(New FileInfo(Path.Combine(dossier, "neuf.nxb")).Length, New FileInfo(fichier).Length)
        Dim relu As Array = Nothing
        fonctions.charger_en_flux_vers_tableau("essai", relu, dossier)
        Assert.Equal(New Integer() {7}, relu)
    End Sub

    <Fact>
    Sub Un_fichier_qui_nomme_un_autre_type_est_refuse()
        fonctions.sauvegarder_en_flux_direct_vers_tableau("essai", New Object() {New Collections.ArrayList()}, dossier)
        Dim tableau As Array = New String() {"a"}
        ' The file names ArrayList inside an Object array, so loading must throw
        ' SerializationException and leave the target array untouched.
        Assert.Throws(Of Runtime.Serialization.SerializationException)(Sub() fonctions.charger_en_flux_vers_tableau("essai", tableau, dossier))
        Assert.Equal(New String() {"a"}, tableau)
    End Sub

    <Fact>
    Sub La_date_pour_un_fichier_est_yyMMdd()
        Assert.Equal(Date.Now.ToString("yyMMdd"), fonctions.jour_pour_fichier())
    End Sub

    <Fact>
    Sub Deux_fichiers_de_meme_longueur_ont_la_meme_taille()
        Dim a = Path.Combine(dossier, "a"), b = Path.Combine(dossier, "b"), c = Path.Combine(dossier, "c")
        File.WriteAllText(a, "abc")
        File.WriteAllText(b, "xyz")
        File.WriteAllText(c, "abcd")
        Assert.True(fonctions.comparetaille(a, b))
        Assert.False(fonctions.comparetaille(a, c))
    End Sub

    <Fact>
    Sub Deux_dates_du_meme_jour_a_60_secondes_au_plus_sont_egales()
        ' Times 60 s apart count as equal and 61 s apart do not. A different day fails even at the
        ' same time.
        Assert.True(fonctions.comparedate("16/12/2026 10:02:30", "16/12/2026 10:03:30"))
        Assert.False(fonctions.comparedate("16/12/2026 10:02:30", "16/12/2026 10:03:31"))
        Assert.False(fonctions.comparedate("16/12/2026 10:02:30", "17/12/2026 10:02:30"))
    End Sub

    <Fact>
    Sub Sans_heure_le_jour_seul_decide()
        ' Without a time, only the day is compared, so 23:59:59 still matches.
        Assert.True(fonctions.comparedate("16/12/2026", "16/12/2026 23:59:59"))
    End Sub

    <Fact>
    Sub Les_jours_ecoules_sont_des_jours_entiers()
        ' An elapsed time of 3 days and 5 hours counts as 3 whole days.
        Assert.Equal(3, fonctions.nb_jours_écoulés(Now.AddDays(-3).AddHours(-5)))
    End Sub

    <Fact>
    Sub Un_caractere_est_remplace_a_sa_position()
        ' Positions start at 1, so position 3 in "abcde" is "c".
        Assert.Equal("abXde", fonctions.remplacer_caractere_suivant_position("abcde", 3, "X"))
    End Sub

    <Fact>
    Sub Le_dossier_racine_est_le_premier_dossier()
        Assert.Equal("d:\a", fonctions.chemin_dossier_racine("d:\a\b"))
    End Sub

    <Fact>
    Sub Le_nombre_aleatoire_est_entier_et_bornes_comprises()
        Dim vus As New HashSet(Of Double)
        For i = 1 To 300
            vus.Add(fonctions.alea(1, 3, i = 1))
        Next
        ' 300 draws must produce exactly 1, 2 and 3, showing that results are whole numbers and
        ' both bounds are reachable.
        Assert.Equal(New Double() {1, 2, 3}, vus.OrderBy(Function(x) x))
    End Sub

    <Fact>
    Sub La_valeur_absolue_de_moins_5_est_5()
        Assert.Equal(5, fonctions.valeur_absolue(-5))
    End Sub

    <Fact>
    Sub Le_rectangle_plein_est_rempli_de_la_couleur()
        Dim image As New Bitmap(10, 10)
        ' The call returns the same bitmap. A 4-by-5 rectangle at (2,3) covers x 2 to 5 and y 3 to
        ' 7, so (6,3) and (2,8) keep ARGB 0.
        Assert.Same(image, fonctions.dessiner_rectangle_plein(image, Color.Red, 2, 3, 4, 5))
        Assert.Equal(Color.Red.ToArgb(), image.GetPixel(2, 3).ToArgb())
        Assert.Equal(Color.Red.ToArgb(), image.GetPixel(5, 7).ToArgb())
        Assert.Equal(0, image.GetPixel(6, 3).ToArgb())
        Assert.Equal(0, image.GetPixel(2, 8).ToArgb())
    End Sub

    <Fact>
    Sub L_image_collee_saute_le_magenta()
        Dim grande As New Bitmap(10, 10), petite As New Bitmap(2, 1)
        petite.SetPixel(0, 0, Color.Blue)
        ' A pure magenta pixel is skipped, so the target pixel beneath it stays 0.
        petite.SetPixel(1, 0, Color.FromArgb(255, 0, 255))
        fonctions.méthode_setpixel(grande, petite, 3, 4)
        Assert.Equal(Color.Blue.ToArgb(), grande.GetPixel(3, 4).ToArgb())
        Assert.Equal(0, grande.GetPixel(4, 4).ToArgb())
    End Sub

    <Fact>
    Sub Les_pixels_hors_de_la_grande_image_sont_perdus()
        Dim grande As New Bitmap(10, 10), petite As New Bitmap(3, 3)
        fonctions.dessiner_rectangle_plein(petite, Color.Blue, 0, 0, 3, 3)
        ' At (8,-2), only source columns 0 to 1 and source row 2 fall inside, landing at x 8 to 9
        ' and y 0.
        fonctions.méthode_setpixel(grande, petite, 8, -2)
        Assert.Equal(Color.Blue.ToArgb(), grande.GetPixel(9, 0).ToArgb())
        Assert.Equal(0, grande.GetPixel(7, 0).ToArgb())
        Assert.Equal(0, grande.GetPixel(8, 1).ToArgb())
    End Sub

End Class
