''' <summary>
''' Tests the character conversions in analyse: pseudo-letters back to letters, unmatched characters
''' passed through unchanged, and numbers 1 to 62 round-tripping through letters.
''' </summary>
Public Class AnalyseTests

    <Fact>
    Sub Une_pseudolettre_redonne_sa_lettre()
        Assert.Equal("A", analyse.pseudolettre_vers_lettre("m"))
    End Sub

    <Fact>
    Sub Un_caractere_sans_correspondance_est_rendu_tel_quel()
        Assert.Equal("~", analyse.pseudolettre_vers_lettre("~"))
    End Sub

    <Fact>
    Sub Nombre_et_lettre_se_repondent_de_1_a_62()
        Assert.Equal("d", analyse.nombre_vers_lettre(30))
        ' Every number from 1 to 62 must come back unchanged after going to a letter and back.
        For n = 1 To 62
            Assert.Equal(n, analyse.lettre_vers_nombre(analyse.nombre_vers_lettre(n)))
        Next
    End Sub

    <Fact>
    Sub Hors_de_1_a_62_ou_lettre_inconnue()
        Assert.Null(analyse.nombre_vers_lettre(0))
        Assert.Null(analyse.nombre_vers_lettre(63))
        Assert.Equal(0, analyse.lettre_vers_nombre("?"))
    End Sub

End Class
