Imports System.Windows.Forms
Imports System.IO.Stream

Public Class about

    ''' <summary>
    ''' Downloads the page as UTF-8 text, blocking the calling thread for up to the 30 second
    ''' timeout; network errors from GetResponse are passed up to the caller.
    ''' </summary>
    Private Function RiceviPagina(ByVal INDIRIZZO As String) As String


        Dim RICHIESTA As System.Net.HttpWebRequest
        Dim RISPOSTA As System.Net.WebResponse = Nothing
        Dim READER As System.IO.StreamReader
        Dim DATISTREAM As System.IO.Stream = Nothing
        Dim STRDATI As String = ""


        ' DirectCast throws InvalidCastException unless the address is http or https.
        RICHIESTA = DirectCast(Net.WebRequest.Create(INDIRIZZO), Net.HttpWebRequest)

        'DA QUI SETTO IL TEMPO OLTRE IL QUALE IL CLIENT
        'DA ERRORE SE IL COLLEGAMENTO
        'AL SERVER NON È STATO EFFETTUATO

        RICHIESTA.Timeout = 30000


        'E IMPOSTANDO LO USER AGENT

        RICHIESTA.UserAgent = "UserAgent"


        'INVIO LA RICHIESTA E RICEVO LA RISPOSTA
        RISPOSTA = RICHIESTA.GetResponse()


        'DEFINISCO UNA VARIABILE STREAM  
        DATISTREAM = RISPOSTA.GetResponseStream()


        'LO CONVERTO A READER PER CONSENTRE 
        'L'INTEPRETAZIONE DEI DATI E GESTIRLI
        READER = New System.IO.StreamReader(DATISTREAM,
                                             System.Text.Encoding.UTF8)


        'LI LEGGO
        STRDATI = READER.ReadToEnd()


        'CHIUDO TUTTO
        DATISTREAM.Close()
        RICHIESTA.GetResponse().Close()
        RISPOSTA.Close()
        RICHIESTA = Nothing

        Return STRDATI

    End Function
    Private Sub CmdChkVer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdChkVer.Click
        ' Runs on the UI thread, so the window stays frozen until the reply arrives. A network
        ' error is shown instead of the version.
        Dim val As String
        Try
            val = RiceviPagina("http://taldenia.altervista.org/vdeoboxdownloader/checkforupdates.html")
        Catch ex As Net.WebException
            MsgBox(ex.Message, vbExclamation)
            Exit Sub
        End Try

        ' Keeps the text between the first colon and the next "<", so "ver:2.1</p>" gives "2.1";
        ' with no colon nothing is cut.
        Dim indx As Integer = val.IndexOf(":") + 1
        val = val.Remove(0, indx)
        indx = val.IndexOf("<")
        ' If no "<" follows, IndexOf gives -1 and Remove throws.
        val = val.Remove(indx)

        MsgBox(vettlang(19) & val, vbInformation)
    End Sub

    Private Sub LinkSite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkSite.LinkClicked
        Dim link As String = "http://taldenia.altervista.org/"
        Process.Start(link)
    End Sub


    Private Sub LinkRbugs_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkRbugs.LinkClicked
        Dim link As String = "http://taldenia.altervista.org/contacts.html"
        Process.Start(link)
    End Sub

    Private Sub about_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CmdChkVer.Text = vettlang(33)
        'aggiungo i nomi che hanno donato
        ListThanksto.Items.Add(".:: Donators ::.")
        ListThanksto.Items.Add("Kestrel99")
        ListThanksto.Items.Add("Paolo B.")

    End Sub
End Class
