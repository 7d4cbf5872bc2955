''' <summary>
''' Scrive un documento di testo di OpenOffice Writer attraverso l'oggetto di automazione
''' "com.sun.star.ServiceManager", con chiamate late bound.
''' </summary>
Public Class clsOO_Testo
    Private Shared oServiceManager As Object
    Private Shared oDocumento As Object
    Private Shared oTesto As Object
    Private Shared oCursore As Object

    'il titolo del documento dà il nome al file PDF
    Private Shared Titolo As String = "Documento"

    'com.sun.star.text.ControlCharacter.PARAGRAPH_BREAK
    Const PARAGRAPH_BREAK As Integer = 0

    'True solo se l'oggetto di automazione di OpenOffice si può creare
    Public Shared Function ControllaPresenzaOpenOffice() As Boolean
        Try
            oServiceManager = CreateObject("com.sun.star.ServiceManager")
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    'un nuovo documento di testo visibile all'utente
    Public Shared Sub CreaNuovoDocumento()
        ApriDocumento(False)
    End Sub

    'un nuovo documento di testo che l'utente non vede
    Public Shared Sub CreaDocumentoNascosto()
        ApriDocumento(True)
    End Sub

    Private Shared Sub ApriDocumento(ByVal Nascosto As Boolean)
        If oServiceManager Is Nothing Then oServiceManager = CreateObject("com.sun.star.ServiceManager")
        Dim oDesktop As Object = oServiceManager.createInstance("com.sun.star.frame.Desktop")
        Dim Argomenti() As Object = {Proprieta("Hidden", Nascosto)}
        oDocumento = oDesktop.loadComponentFromURL("private:factory/swriter", "_blank", 0, Argomenti)
        oTesto = oDocumento.getText()
        Crea_OggCursoreTesto()
    End Sub

    Private Shared Function Proprieta(ByVal Nome As String, ByVal Valore As Object) As Object
        Dim oProprieta As Object = oServiceManager.Bridge_GetStruct("com.sun.star.beans.PropertyValue")
        oProprieta.Name = Nome
        oProprieta.Value = Valore
        Return oProprieta
    End Function

    'un nuovo cursore all'inizio del testo
    Public Shared Sub Crea_OggCursoreTesto()
        oCursore = oTesto.createTextCursor()
    End Sub

    Public Shared Sub CursoreInFondo()
        oCursore.gotoEnd(False)
    End Sub

    'scrive un paragrafo; Allineamento è il ParaAdjust di OpenOffice (0 = a sinistra)
    Public Shared Sub ScriviTesto(ByVal Testo As String, ByVal Allineamento As Integer)
        oCursore.setPropertyValue("ParaAdjust", Allineamento)
        oTesto.insertString(oCursore, Testo, False)
        oTesto.insertControlCharacter(oCursore, PARAGRAPH_BREAK, False)
    End Sub

    'il titolo, in un paragrafo centrato con il carattere più grande
    Public Shared Sub InserisciTitolo(ByVal Testo As String)
        Titolo = Testo
        oCursore.setPropertyValue("CharHeight", 20)
        ScriviTesto(Testo, 3)
        oCursore.setPropertyValue("CharHeight", 12)
    End Sub

    Public Shared Sub InserisciData()
        ScriviTesto(Today.ToLongDateString, 0)
    End Sub

    'salva il documento come PDF nella cartella Documenti, con il nome del titolo
    Public Shared Sub SalvaPDF()
        Dim Percorso As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), Titolo & ".pdf")
        Dim Argomenti() As Object = {Proprieta("FilterName", "writer_pdf_Export")}
        oDocumento.storeToURL(New Uri(Percorso).AbsoluteUri, Argomenti)
    End Sub

    Public Shared Sub ChiudiDocumento()
        oDocumento.close(True)
    End Sub
End Class
