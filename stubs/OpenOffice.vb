' Sostituto semplice dell'oggetto di automazione di OpenOffice ("com.sun.star.ServiceManager"),
' che qui non esiste, con i soli membri che usa clsOO_Testo. Il documento di testo tiene i
' paragrafi scritti, in ordine; un documento visibile li mostra in una finestra al posto di
' Writer. storeToURL con il filtro writer_pdf_Export scrive un vero PDF del testo con LibreOffice
' di Debian (soffice --headless --convert-to pdf). La formattazione (CharHeight, ParaAdjust) è
' accettata ma non mostrata.
Namespace OpenOfficeSostituto
    <Runtime.InteropServices.ProgId("com.sun.star.ServiceManager")>
    Public Class ServiceManager
        'il solo servizio usato è il Desktop
        Public Function createInstance(ByVal Servizio As String) As Object
            Return New Desktop()
        End Function

        'la sola struttura usata è com.sun.star.beans.PropertyValue
        Public Function Bridge_GetStruct(ByVal Struttura As String) As Object
            Return New PropertyValue()
        End Function
    End Class

    Public Class PropertyValue
        Public Name As String
        Public Value As Object
    End Class

    Public Class Desktop
        Public Function loadComponentFromURL(ByVal URL As String, ByVal Frame As String, ByVal Flags As Integer, ByVal Argomenti As Object()) As Object
            Dim Nascosto As Boolean = Argomenti.Any(Function(p) p.Name = "Hidden" AndAlso CBool(p.Value))
            Return New TextDocument(Nascosto)
        End Function
    End Class

    Public Class TextDocument
        Private ReadOnly Testo As New Text(Me)
        Private ReadOnly Finestra As Form
        Private ReadOnly Casella As TextBox

        Friend Sub New(ByVal Nascosto As Boolean)
            If Nascosto Then Exit Sub
            Casella = New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill}
            Finestra = New Form With {.Text = "Documento - Writer (sostituto)", .Width = 700, .Height = 600}
            Finestra.Controls.Add(Casella)
            Finestra.Show()
        End Sub

        Public Function getText() As Object
            Return Testo
        End Function

        Friend Sub Aggiorna()
            If Casella IsNot Nothing Then Casella.Text = Testo.Contenuto.Replace(vbLf, vbCrLf)
        End Sub

        Public Sub storeToURL(ByVal URL As String, ByVal Argomenti As Object())
            If Not Argomenti.Any(Function(p) p.Name = "FilterName" AndAlso p.Value = "writer_pdf_Export") Then
                Throw New NotSupportedException("Il sostituto scrive solo PDF (writer_pdf_Export)")
            End If
            Dim Cartella As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
            IO.Directory.CreateDirectory(Cartella)
            Dim FileTesto As String = IO.Path.Combine(Cartella, "documento.txt")
            IO.File.WriteAllText(FileTesto, Testo.Contenuto, New System.Text.UTF8Encoding(False))
            Dim Avvio As New ProcessStartInfo("soffice", "--headless ""--infilter=Text (encoded):UTF8,LF,,,"" --convert-to pdf --outdir """ & Cartella & """ """ & FileTesto & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
            Using Processo As Process = Process.Start(Avvio)
                Processo.StandardOutput.ReadToEnd()
                Processo.WaitForExit()
            End Using
            IO.File.Copy(IO.Path.Combine(Cartella, "documento.pdf"), New Uri(URL).LocalPath, True)
            IO.Directory.Delete(Cartella, True)
        End Sub

        Public Sub close(ByVal Consegna As Boolean)
            If Finestra IsNot Nothing Then Finestra.Close()
        End Sub
    End Class

    Public Class Text
        Private ReadOnly Documento As TextDocument
        'il testo del documento, con i paragrafi separati da vbLf
        Friend Contenuto As String = ""

        Friend Sub New(ByVal Documento As TextDocument)
            Me.Documento = Documento
        End Sub

        Public Function createTextCursor() As Object
            Return New TextCursor(Me)
        End Function

        Public Sub insertString(ByVal Cursore As TextCursor, ByVal Stringa As String, ByVal Assorbi As Boolean)
            Contenuto = Contenuto.Insert(Cursore.Posizione, Stringa)
            Cursore.Posizione += Stringa.Length
            Documento.Aggiorna()
        End Sub

        'il solo carattere usato è PARAGRAPH_BREAK (0)
        Public Sub insertControlCharacter(ByVal Cursore As TextCursor, ByVal Carattere As Integer, ByVal Assorbi As Boolean)
            insertString(Cursore, vbLf, Assorbi)
        End Sub
    End Class

    Public Class TextCursor
        Private ReadOnly Testo As Text
        Friend Posizione As Integer = 0

        Friend Sub New(ByVal Testo As Text)
            Me.Testo = Testo
        End Sub

        Public Sub gotoEnd(ByVal Espandi As Boolean)
            Posizione = Testo.Contenuto.Length
        End Sub

        Public Sub setPropertyValue(ByVal Nome As String, ByVal Valore As Object)
        End Sub
    End Class
End Namespace
