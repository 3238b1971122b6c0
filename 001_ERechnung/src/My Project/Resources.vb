Namespace My.Resources

    ''' <summary>
    ''' The add-in's pictures by name, as Visual Studio's resource designer gives them. The PNG files
    ''' in Resources\ are embedded as "E_Rechnung.Resources.name.png"; for now they are blank,
    ''' transparent placeholders (32 x 32, the logo 230 x 99).
    ''' </summary>
    Friend Module Resources

        Private Function GetBitmap(Name As String) As Bitmap
            ' GDI+ reads the picture from the stream as it needs it, so the stream stays open.
            Return New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream($"E_Rechnung.Resources.{Name}.png"))
        End Function

        Friend ReadOnly Property text_32 As Bitmap
            Get
                Return GetBitmap("text_32")
            End Get
        End Property

        Friend ReadOnly Property key_32 As Bitmap
            Get
                Return GetBitmap("key_32")
            End Get
        End Property

        Friend ReadOnly Property businesspeople2_32 As Bitmap
            Get
                Return GetBitmap("businesspeople2_32")
            End Get
        End Property

        Friend ReadOnly Property information_32 As Bitmap
            Get
                Return GetBitmap("information_32")
            End Get
        End Property

        Friend ReadOnly Property teamviewer_logo As Bitmap
            Get
                Return GetBitmap("teamviewer_logo")
            End Get
        End Property

        Friend ReadOnly Property IT_Service_telnodex_Logo As Bitmap
            Get
                Return GetBitmap("IT_Service_telnodex_Logo")
            End Get
        End Property

    End Module

End Namespace
