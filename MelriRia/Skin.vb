Namespace Skin

    ''' <summary>The skin the program chose at start; the controls pick their images by it.</summary>
    Public Class DefaultSkin
        Public Enum SkinName
            DefaultSkin
            MelvetiaSkin
            GraySkin
            Office2007Blue
            Office2010Silver
        End Enum
        Public Shared ActiveSkinName As SkinName = SkinName.DefaultSkin
    End Class

End Namespace
