Imports OneBoxDownloader

''' <summary>
''' Checks that TITLEFIX turns a page title into a file name: entities and percent codes are
''' decoded, forbidden characters are replaced, and long names are shortened.
''' </summary>
Public Class TitleFixTests
    Private Shared Function Fixed(ByVal title As String) As String
        TITLEFIX(title)
        Return title
    End Function

    <Fact>
    Public Sub TitlesBecomeFileNames()
        Assert.Equal("Tom & Jerry 'Hi' 'x' & y", Fixed("Tom &amp; Jerry &quot;Hi&quot; &#39;x&#39; amp; y"))
        Assert.Equal("[HD] (Café, 2)", Fixed("%5BHD%5D %28Caf%E9%2C 2%29"))
        Assert.Equal("При", Fixed("%D0%9F%D1%80%D0%B8"))
        Assert.Equal("a_b_c_d_e_f_g_h_i'j'k", Fixed("a?b<c>d:e*f\g/h|i""j%22k"))
        Dim longName = Fixed(New String("x"c, 296) & ".mp4")
        ' A 300-character name comes out at 249 characters and keeps its end.
        Assert.Equal(249, longName.Length)
        Assert.EndsWith("x.mp4", longName)
    End Sub
End Class
