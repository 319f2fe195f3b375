' The program's own resources (My Project/Resources.resx): the status icons that Form1 shows.
Namespace My.Resources

    Friend Module Resources

        Private ReadOnly Menedzer As New Global.System.Resources.ResourceManager("JK_KiP_Przelicz_Limity.Resources", GetType(Resources).Assembly)

        Friend ReadOnly Property STOPY_16x16 As System.Drawing.Bitmap
            Get
                Return CType(Menedzer.GetObject("STOPY_16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property META_ZIELONA_16x16 As System.Drawing.Bitmap
            Get
                Return CType(Menedzer.GetObject("META_ZIELONA_16x16"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
