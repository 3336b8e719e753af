' Logotipo e icono de las formas: el arte original no está en este repositorio, así que
' clase_ExhibeLogo entrega una imagen y un icono en blanco como sustitutos.
Public Class claseLogoSierra

    Public clase_picLogo1c As Image
    Public clase_icon As Icon

    Public Sub clase_ExhibeLogo()
        Dim bmpLogo As New Bitmap(32, 32)
        Using grfLogo As Graphics = Graphics.FromImage(bmpLogo)
            grfLogo.Clear(Color.White)
        End Using
        clase_picLogo1c = bmpLogo
        clase_icon = Icon.FromHandle(bmpLogo.GetHicon())
    End Sub

End Class

Public Class claseExhibeLogo
End Class
