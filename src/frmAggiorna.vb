Imports System.IO
Imports System.Net
Imports System.Xml
Public Class frmAggiorna
    Public changeLog As String = ""
    Public currentVersion As String = "0.0.0.0"
    Public latestVersion As String = "0.0.0.0"
    Public obbligatorio As Boolean = False
    ReadOnly fileConfig As String
    ReadOnly consuntivazionePath As String
    ReadOnly xmlURL As String
    ReadOnly client As WebClient
    ReadOnly data As String
    ReadOnly xmlDoc As XmlDocument
    Dim dimensione As Long
    Dim unitaMisura As String
    ''' <summary>
    ''' Runs before the form exists, so the update manifest is downloaded here and a network failure
    ''' throws out of the constructor; the raw text is kept in data so it can be parsed again later.
    ''' </summary>
    Public Sub New()
        'qui è presente il percorso del config impostato come sviluppatore, quindi questo deve essere modificato in fase di distribuzione
        fileConfig = If(Application.StartupPath.EndsWith("Debug"), Application.StartupPath.Replace("\bin\Debug", "\Config\config.ini"),
        Application.StartupPath & "\Resources\Config\config.ini")
        ' Assumes the main program sits beside this executable, so its path is this executable's
        ' path with the file name swapped.
        consuntivazionePath = System.Windows.Forms.Application.ExecutablePath.Replace("CheckUpdates.exe", "Consuntivazione.exe")
        ' The CHECKUPDATES_XMLURL environment variable, when set, takes priority over the built-in
        ' manifest address.
        xmlURL = If(Environment.GetEnvironmentVariable("CHECKUPDATES_XMLURL"), "https://raw.githubusercontent.com/garmeNia/Consuntivazione_Portable/main/versione.xml")
        client = New WebClient()
        data = client.DownloadString(xmlURL) 'scarica il file XML come stringa di caratteri
        xmlDoc = New XmlDocument()
        InitializeComponent()
    End Sub

    Private Sub frmAggiorna_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Must run before CheckForUpdates, which compares the version read from the config against
        ' the manifest.
        leggiConfig()

        'CONTROLLO DELLA VERSIONE
        If Not CheckForUpdates() Then
            Close()
        End If

        caricaChangeLog()
        lblVersAttuale.Text = currentVersion
        lblVersLast.Text = latestVersion

        ' dimensione has already been scaled by CheckForUpdates, so it pairs with unitaMisura, for
        ' example "5 MB".
        lblDimensione.Text = dimensione & " " & unitaMisura

        If Not obbligatorio Then
            lblObbligatorio.Text = "No"
            System.Threading.Thread.Sleep(1000)
        Else
            lblObbligatorio.Text = "Si"
        End If
        BringToFront()
    End Sub

    ''' <summary>
    ''' Scans config.ini and stores the Versione key's value from the ApplicationInfo section in
    ''' currentVersion; keys in other sections are ignored.
    ''' </summary>
    Public Sub leggiConfig()
        Using file As New System.IO.StreamReader(fileConfig)
            Dim line = file.ReadLine()
            Dim sezione As String = ""
            Dim posizione As Integer
            Dim stringaImpostazione As String
            Do
                If line.StartsWith("[") Then
                    sezione = line.Replace("[", "")
                    sezione = sezione.Replace("]", "")
                    ' Moves past the header so the same pass can parse the first key of the new
                    ' section.
                    line = file.ReadLine()
                End If
                'Leggi impostazioni della ApplicationInfo
                If sezione = "ApplicationInfo" AndAlso line IsNot Nothing Then
                    ' IndexOf returns -1 when there is no "=", so posizione becomes 0 and the
                    ' whole line is taken as the value; the value is not trimmed, only the key is.
                    posizione = line.IndexOf("=") + 1
                    stringaImpostazione = line.Substring(posizione, line.Length - posizione)
                    If line.Split("="c)(0).Trim() = "Versione" Then
                        currentVersion = stringaImpostazione
                    End If
                End If
                line = file.ReadLine()
            Loop Until line Is Nothing
        End Using
    End Sub
    ''' <summary>
    ''' Returns False when the manifest version equals the installed one; otherwise it fills
    ''' latestVersion, obbligatorio, changeLog, dimensione and unitaMisura for the form to display.
    ''' </summary>
    Public Function CheckForUpdates()
        xmlDoc.LoadXml(data)
        ' Leggi la versione attuale dall'XML e confrontala con la versione dell'applicazione
        Dim xmlVersion As XmlNode = xmlDoc.SelectSingleNode("//version")
        latestVersion = xmlVersion.InnerText
        ' Mostra il messaggio di aggiornamento se la versione non è aggiornata
        If latestVersion = currentVersion Then Return False
        ' The node text is converted to Boolean, so the manifest must hold a value such as "True"
        ' or "False".
        obbligatorio = xmlDoc.SelectSingleNode("//mandatory").InnerText

        'changelog
        Dim urlChangeLog As String = xmlDoc.SelectSingleNode("//changelog").InnerText
        changeLog = System.Text.Encoding.UTF8.GetString(client.DownloadData(urlChangeLog))

        ' Ottieni le dimensioni effettive del file senza scaricarlo
        Dim URL As String = xmlDoc.SelectSingleNode("//urlExe").InnerText
        Dim req As HttpWebRequest = WebRequest.Create(URL)
        req.Method = "HEAD" ' Richiedi solo le intestazioni del file senza scaricarlo
        Dim resp As HttpWebResponse = req.GetResponse()
        dimensione = resp.ContentLength
        resp.Close()
        Dim count As Integer = 0
        ' Scales the byte count by 1024 at most three times; assigning the quotient back to a Long
        ' rounds it. Example: 5,000,000 becomes 4883 with count 1, then 5 with count 2, giving "5
        ' MB".
        While dimensione >= 1000 And count < 3
            dimensione /= 1024
            count += 1
        End While
        Select Case count
            Case 0
                unitaMisura = "byte"
            Case 1
                unitaMisura = "KB"
            Case 2
                unitaMisura = "MB"
            Case Else
                unitaMisura = "GB"
        End Select
        Return True
    End Function
    Public Sub caricaChangeLog()
        ' Imposta il testo nel controllo RichTextBox come testo normale
        ' Dividiamo il testo in righe
        Dim righe() As String = changeLog.Split(vbLf)
        txtChangeLog.Lines = righe

        ' Attiviamo il grassetto per le prime righe
        For i As Integer = 0 To righe.Length - 1
            If righe(i).Trim() = "Bug Fix:" Or righe(i).Trim() = "Release:" Then
                ' Each array element was assigned as one line, so line index i maps to the start
                ' of righe(i); the header is shown one point larger and bold.
                txtChangeLog.SelectionStart = txtChangeLog.GetFirstCharIndexFromLine(i)
                txtChangeLog.SelectionLength = righe(i).Length
                txtChangeLog.SelectionFont = New Font(txtChangeLog.Font.FontFamily, txtChangeLog.Font.Size + 1, FontStyle.Bold)
            End If
        Next
        txtChangeLog.WordWrap = True
    End Sub
    Private Sub btnAggiorna_Click(sender As Object, e As EventArgs) Handles btnAggiorna.Click
        ' Carica i dati del file XML
        xmlDoc.LoadXml(data)

        ' Ottieni un percorso temporaneo per scaricare il file
        Dim tempFilePath As String = IO.Path.GetTempFileName()

        ' Scarica il file EXE
        Dim URL As String = xmlDoc.SelectSingleNode("//urlExe").InnerText
        ' The new executable is downloaded to a temp file first, so the installed program is only
        ' deleted after the download has succeeded.
        client.DownloadFile(URL, tempFilePath)

        ' Sovrascrivi l'eseguibile esistente con il nuovo scaricato
        File.Delete(consuntivazionePath)
        File.Move(tempFilePath, consuntivazionePath)

        ' The config is rewritten with the new version so the next run compares against it.
        currentVersion = latestVersion
        modificaConfig()
        ' Avvia l'applicazione se non è già in esecuzione
        Dim nomeProcesso As String = IO.Path.GetFileNameWithoutExtension(consuntivazionePath)
        If Process.GetProcessesByName(nomeProcesso).Length = 0 Then Process.Start(consuntivazionePath)

        Close()
    End Sub

    ''' <summary>
    ''' Copies config.ini line by line to a .tmp file beside it, replacing only the Versione line
    ''' inside ApplicationInfo, then copies the .tmp over the original and deletes it.
    ''' </summary>
    Public Sub modificaConfig()
        'Imposta le variabili da modificare e da ricercare nel Config.ini
        Dim impostazione As String = "Versione"
        Dim nuovoValore As String = currentVersion
        'modifica lo stato del download
        Using file As New System.IO.StreamReader(fileConfig), fileNew As New System.IO.StreamWriter(System.IO.Path.ChangeExtension(fileConfig, "tmp"))
            Dim line = file.ReadLine()
            Dim sezione As String = ""
            Do
                ' Header lines update the current section and are still written out unchanged by
                ' the Else branch.
                If line.StartsWith("[") Then sezione = line.Replace("[", "").Replace("]", "")
                If sezione = "ApplicationInfo" AndAlso line.Split("="c)(0).Trim() = impostazione Then
                    fileNew.WriteLine(impostazione & "=" & nuovoValore)
                Else
                    fileNew.WriteLine(line)
                End If
                line = file.ReadLine()
            Loop Until line Is Nothing
        End Using
        System.IO.File.Copy(System.IO.Path.ChangeExtension(fileConfig, "tmp"), fileConfig, True)
        System.IO.File.Delete(System.IO.Path.ChangeExtension(fileConfig, "tmp"))
    End Sub
    Private Sub btnAnnulla_Click(sender As Object, e As EventArgs) Handles btnAnnulla.Click
        Close()
    End Sub
    Private Sub txtChangeLog_GotFocus(sender As Object, e As EventArgs) Handles txtChangeLog.GotFocus
        ' Moving focus to a label keeps the changelog box from holding focus.
        lblVersAttuale.Focus()
    End Sub
    Private Sub frmAggiorna_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' For a non-mandatory update the main program is started again on close; the process-name
        ' check skips the start when a copy is already running, for example one started by
        ' btnAggiorna_Click.
        If obbligatorio = False Then
            Dim nomeProcesso As String = IO.Path.GetFileNameWithoutExtension(consuntivazionePath)
            If Process.GetProcessesByName(nomeProcesso).Length = 0 Then Process.Start(consuntivazionePath)
        End If
    End Sub
End Class
